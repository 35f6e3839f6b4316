Imports MySql.Data.MySqlClient
Public Class ProcGroups

    Public Enum DataChangeType As Byte
        RowDeleted
        RowAdded
        RowChanged
    End Enum
    Public Delegate Sub DataChangedEventHandler(ByVal type As DataChangeType, ByVal rowid As Integer)
    Public Event DataChanged As DataChangedEventHandler

    Public IsLoaded As Boolean = False
    Public IsBuffered As Boolean = True
    Private FullDataset As DataSet

    Public Sub New()
        IsLoaded = False
    End Sub

    ''' <summary>
    '''  Return new object with null values
    ''' </summary>
    Public Function GetNewProcGroup() As arProcGroups.drProcGroup
        Return New arProcGroups.drProcGroup
    End Function

    ''' <summary>
    '''  Return buffered dataview !!! MUST NOT MODIFICATE
    ''' </summary>
    Public Function GetDataView() As DataView
        If Not _IsLoadedFullDataset() Then Return Nothing

        Dim dv As New DataView(FullDataset.Tables(0))
        dv.AllowNew = False
        Return dv
    End Function

    ''' <summary>
    ''' Return buffered dataview for grid with lDbConnection
    ''' If called this function IsBuffered must to be set to True
    ''' !!! MUST NOT MODIFICATE
    ''' </summary>
    Public Function GetDataView(ByVal lDbConnection As MySqlConnection) As DataView

        If Not IsLoaded Then
            Dim dad As MySqlDataAdapter
            Dim com As MySqlCommand

            dad = New MySqlDataAdapter
            com = New MySqlCommand("select ID, CODE, NAME, ISSELECTED, PRINTCOL from ProcGroup", lDbConnection)
            dad.SelectCommand = com

            FullDataset = New DataSet
            dad.Fill(FullDataset)
            FullDataset.Tables(0).TableName = "ProcGroup"

            IsLoaded = True
        End If
        Dim dv As New DataView(FullDataset.Tables(0))
        dv.AllowNew = False
        Return dv
    End Function

    Public Function GetProcGroups(ByVal IsReLoad As Boolean) As arProcGroups
        Dim arR As New arProcGroups
        Dim rw As DataRow
        Dim dv As DataView

        dv = DM.GetData("select * from ProcGroup order by CODE")
        For Each rw In dv.Table.Rows
            arR.AddProcGroup(rw)
        Next

        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return arR
    End Function

    Public Function GetProcGroups() As arProcGroups
        Return GetProcGroups(True)
    End Function

    Public Function GetProcGroup(ByVal Id As Integer) As arProcGroups.drProcGroup
        Dim rw As DataRow
        rw = DM.GetDataRow("select * from ProcGroup where ID=" + Id.ToString)
        Dim arR As New arProcGroups.drProcGroup
        If rw IsNot Nothing Then
            arR.Id = rw.Item("ID")
            arR.Code = CType(rw.Item("CODE"), String).Trim
            arR.Name = CType(rw.Item("NAME"), String).Trim
            arR.IsSelected = rw.Item("ISSELECTED")
            arR.PrintCol = rw.Item("PRINTCOL")
        End If
        Return arR
    End Function

    Public Function DeleteProcGroup(ByVal ProcGroup As arProcGroups.drProcGroup) As Boolean
        If ProcGroup.Id <> CommonConst.EmptyNewId Then
            DM.Execute("delete from ProcGroup where ID=" + ProcGroup.Id.ToString)
        End If
    End Function


    Public Function SaveProcGroup(ByVal ProcGroup As arProcGroups.drProcGroup) As Boolean
        Dim com As SQL
        If ProcGroup.Id = CommonConst.EmptyNewId Then
            ProcGroup.Id = PK.GetNewId
            com = New SQL("insert into ProcGroup (ID,CODE,NAME,ISSELECTED,PRINTCOL) values (@ID,@CODE,@NAME,@ISSELECTED,@PRINTCOL)")
            com.AddInteger("@ID", ProcGroup.Id)
            com.AddString("@CODE", ProcGroup.Code)
            com.AddString("@NAME", ProcGroup.Name)
            com.AddBoolean("@ISSELECTED", ProcGroup.IsSelected)
            com.AddInteger("@PRINTCOL", ProcGroup.PrintCol)
            com.Execute()
        Else
            com = New SQL("update ProcGroup set CODE=@CODE,NAME=@NAME,ISSELECTED=@ISSELECTED,PRINTCOL=@PRINTCOL where ID=@ID")
            com.AddString("@CODE", ProcGroup.Code)
            com.AddString("@NAME", ProcGroup.Name)
            com.AddBoolean("@ISSELECTED", ProcGroup.IsSelected)
            com.AddInteger("@PRINTCOL", ProcGroup.PrintCol)
            com.AddInteger("@ID", ProcGroup.Id)
            com.Execute()
        End If
        Return True
    End Function

    ''' <summary>
    '''  Return CODE by given Id
    ''' </summary>
    Public Function GetCodeById(ByVal CurId As Integer) As String
        If CurId = 0 Then Return ""
        Dim rw = GetRowById(CurId)
        If rw Is Nothing Then Return ""
        Return rw.Item("CODE")
    End Function

    ''' <summary>
    '''  Return NAME by given Id
    ''' </summary>
    Public Function GetNameById(ByVal CurId As Integer) As String
        If CurId = 0 Then Return ""
        Dim rw = GetRowById(CurId)
        If rw Is Nothing Then Return ""
        Return rw.Item("NAME")
    End Function

    ''' <summary>
    '''  Return buffered dataset for fill combos etc. Not modificate this Dataset !!!!
    ''' </summary>
    Public Function GetComboDataSet() As DataSet
        If Not _IsLoadedFullDataset() Then Return Nothing
        Return FullDataset
    End Function

    Private Function _IsLoadedFullDataset() As Boolean
        If Not IsLoaded Then
            If _LoadFullDataset() Then
                IsLoaded = True
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Private Function _LoadFullDataset() As Boolean
        Dim dad As New MySqlDataAdapter
        Dim com As New MySqlCommand("select ID, CODE, NAME, ISSELECTED,PRINTCOL from ProcGroup", DM.GetConnection)
        dad.SelectCommand = com
        FullDataset = New DataSet
        Try
            dad.Fill(FullDataset)
            FullDataset.Tables.Item(0).TableName = "ProcGroup"
            Return True
        Catch ex As Exception
            mse("Er456:" + ex.ToString)
        End Try
        Return False
    End Function

    Public Function DeleteRowById(ByVal nCurId As Integer) As Boolean
        Dim com As MySqlCommand
        com = New MySqlCommand("delete from ProcGroup where ID=" + Trim(nCurId.ToString), DM.GetConnection)
        com.ExecuteNonQuery()
        Dim rw As DataRow
        If FullDataset Is Nothing = False Then
            For n = FullDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                rw = FullDataset.Tables(0).Rows.Item(n)
                If CInt(rw.Item("ID")) = nCurId Then
                    FullDataset.Tables(0).Rows.RemoveAt(n)
                    Exit For
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    '''  Return dataset for Id
    ''' </summary>
    Public Function GetRowById(ByVal CurId As Integer) As DataRow
        If Not _IsLoadedFullDataset() Then Return Nothing

        Dim rw As DataRow

        If CurId = 0 Then
            rw = FullDataset.Tables.Item(0).NewRow()
            DM.ClearFieldsInNewRow(rw, "ProcGroup")
        Else
            Dim dad As New MySqlDataAdapter
            Dim com As New MySqlCommand("select * from ProcGroup where ID=" + Trim(CurId.ToString), DM.GetConnection)
            Dim dsRes As DataSet
            dad.SelectCommand = com
            dsRes = New DataSet
            dad.Fill(dsRes)
            If dsRes.Tables.Item(0).Rows.Count = 0 Then
                rw = Nothing
            Else
                rw = dsRes.Tables.Item(0).Rows.Item(0)
            End If
        End If

        Return rw
    End Function

    Public Overridable Function SaveRowById(ByVal rw As DataRow, ByVal CurId As Integer) As Integer

        Dim nCurId As Integer
        If CurId = 0 Then
            nCurId = PK.GetNewId()
            rw.Item("ID") = nCurId
            DS.GetInsertCommand("ProcGroup", rw, nCurId, DM.GetConnection).ExecuteNonQuery()
            If FullDataset Is Nothing = False Then
                If FullDataset.Tables(0) Is rw.Table Then
                    FullDataset.Tables(0).Rows.Add(rw)
                Else
                    FullDataset.Tables(0).ImportRow(rw)
                End If
            End If
        Else
            nCurId = CurId
            DS.GetUpdateCommand("ProcGroup", rw, CurId, DM.GetConnection).ExecuteNonQuery()

            SetPrimaryKey("ID")
            If FullDataset Is Nothing = False Then
                Dim rwCur As DataRow
                rwCur = FullDataset.Tables.Item(0).Rows.Find(CurId)
                If rwCur Is Nothing Then
                    ShowError("Row not found and not saved!" + Chr(13) + "Table: ProcGroup, Id: " + CurId.ToString, "Saving Data")
                    Return Nothing
                End If
                Dim ss As String
                For n As Integer = 0 To rwCur.Table.Columns.Count - 1
                    ss = rwCur.Table.Columns(n).ColumnName
                    If rw.Table.Columns.Item(ss) Is Nothing = False Then rwCur.Item(n) = rw.Item(ss)
                Next
            End If
        End If
        Return nCurId
    End Function

    ''' <summary>
    ''' Set Primary key in buffered table
    ''' </summary>
    Public Function SetPrimaryKey(ByVal ColumnName As String) As Boolean
        If Not _IsLoadedFullDataset() Then Return False
        Dim keyCols(1) As DataColumn
        keyCols(0) = FullDataset.Tables.Item(0).Columns(ColumnName)
        FullDataset.Tables.Item(0).PrimaryKey = keyCols
        Return True
    End Function

    ''' <summary>
    ''' Check if Value in the ColumnName for not current Id, if CurId=0 - not new object
    ''' </summary>
    Public Function ValueIsNotUnique(ByVal FieldName As String, ByVal Value As String, ByVal CurId As Integer) As Boolean
        If Not _IsLoadedFullDataset() Then Return False

        Dim nId As Integer

        Dim Cnt As Integer
        Dim Fl As Boolean
        Fl = False
        Cnt = FullDataset.Tables.Item(0).Rows.Count
        Dim s1 As String
        s1 = Trim(Value).ToUpper
        For n As Integer = 0 To Cnt - 1
            If s1 = Trim(FullDataset.Tables.Item(0).Rows(n).Item(FieldName).ToString).ToUpper Then
                ' значение повтор€етс€, нужно проверить не тот ли объект ?
                If CurId = 0 Then
                    Fl = True
                    Exit For
                Else
                    ' проверим не наш ли объект
                    nId = FullDataset.Tables.Item(0).Rows(n).Item("ID")
                    If CurId <> nId Then
                        Fl = True
                        Exit For
                    End If
                End If
            End If
        Next
        Return Fl
    End Function

    Public Function FillFieldInTable(ByRef dvCur As DataView, ByVal ColForFill As String, ByVal FId As String, ByVal WhatColInsert As String) As Boolean
        If Not _IsLoadedFullDataset() Then Return False

        Dim rwCur As DataRow
        If DM.SetPrimaryKey(FullDataset.Tables(0), "ID") = False Then Return False

        Dim n As Integer
        Dim vl As Integer
        For n = 0 To dvCur.Table.Rows.Count - 1

            ' FId - can be empty
            vl = dvCur.Table.Rows.Item(n).Item(FId)
            If vl = -1 Then
                dvCur.Table.Rows.Item(n).Item(ColForFill) = "Default"
                Continue For
            End If
            If vl = CommonConst.EmptyNewId Then
                dvCur.Table.Rows.Item(n).Item(ColForFill) = ""
                Continue For
            End If
            rwCur = FullDataset.Tables.Item(0).Rows.Find(vl)
            If rwCur Is Nothing Then
                ' not found
                dvCur.Table.Rows.Item(n).Item(ColForFill) = ""
                Continue For
            End If
            dvCur.Table.Rows.Item(n).Item(ColForFill) = Trim(rwCur.Item(WhatColInsert).ToString)

        Next

        Return True
    End Function


End Class
