Imports MySql.Data.MySqlClient
Public Class Rooms
    Public IsLoaded As Boolean = False

    Public Sub New()
        IsLoaded = False
    End Sub

    ''' <summary>
    '''  Return new object with null values
    ''' </summary>
    Public Function GetNewRoom() As arRooms.drRoom
        Return New arRooms.drRoom
    End Function


    Public Function SaveRoom(ByVal Room As arRooms.drRoom) As Boolean
        Dim com As SQL

        If Room.Id = CommonConst.EmptyNewId Then
            Room.Id = PK.GetNewId
            com = New SQL("insert into PHYS (ID,CODE,FIRSTNAME,LASTNAME,LICENSE,MIDDLENAME,PROVIDER,PROVREF,ROOM,RATE,TAXID,TAXISSSN,TITLE,PROVUPIN,ENSCHEDULE,ISADJWTIME,WTIMESTART,WTIMEEND,ADDRESS1,ADDRESS2,ZIP,ZIPEXT,CITY,IDSTATE,PHONE,FAX,CELL,PROVNPI,NAME33,TAXONOMY,REFLICENSE,BILLNPI,IDENITY,IDLICTYPE,SITEID,PERCENT,IDFACILITY, PROVCODEID,ISCOMPANY) values (@ID,@CODE,@FIRSTNAME,@LASTNAME,@LICENSE,@MIDDLENAME,@PROVIDER,@PROVREF,@ROOM,@RATE,@TAXID,@TAXISSSN,@TITLE,@PROVUPIN,@ENSCHEDULE,@ISADJWTIME,@WTIMESTART,@WTIMEEND,@ADDRESS1,@ADDRESS2,@ZIP,@ZIPEXT,@CITY,@IDSTATE,@PHONE,@FAX,@CELL,@PROVNPI,@NAME33,@TAXONOMY,@REFLICENSE,@BILLNPI,@IDENITY,@IDLICTYPE,@SITEID,@PERCENT,@IDFACILITY, @PROVCODEID, @ISCOMPANY)")
            com.AddInteger("@ID", Room.Id)
            com.AddString("@CODE", Room.Code)
            com.AddString("@FIRSTNAME", "")
            com.AddString("@LASTNAME", Room.Name)
            com.AddString("@LICENSE", "")
            com.AddString("@MIDDLENAME", "")
            com.AddBoolean("@PROVIDER", Room.IsProvider)
            com.AddBoolean("@PROVREF", False)
            com.AddBoolean("@ROOM", Room.IsRoom)
            com.AddDecimal("@RATE", 0)
            com.AddString("@TAXID", "")
            com.AddBoolean("@TAXISSSN", False)
            com.AddString("@TITLE", "")
            com.AddString("@PROVUPIN", "")
            com.AddBoolean("@ENSCHEDULE", False)
            com.AddBoolean("@ISADJWTIME", False)
            com.AddString("@WTIMESTART", "")
            com.AddString("@WTIMEEND", "")
            com.AddString("@ADDRESS1", "")
            com.AddString("@ADDRESS2", "")
            com.AddString("@ZIP", "")
            com.AddString("@ZIPEXT", "")
            com.AddString("@CITY", "")
            com.AddInteger("@IDSTATE", 0)
            com.AddString("@PHONE", "")
            com.AddString("@FAX", "")
            com.AddString("@CELL", "")
            com.AddString("@PROVNPI", "")
            com.AddString("@NAME33", "")
            com.AddString("@TAXONOMY", "")
            com.AddString("@REFLICENSE", "")
            com.AddString("@BILLNPI", "")
            com.AddInteger("@IDENITY", 0)
            com.AddInteger("@IDLICTYPE", 0)
            com.AddString("@SITEID", "")
            com.AddDecimal("@PERCENT", 0)
            com.AddInteger("@IDFACILITY", 0)
            com.AddString("@PROVCODEID", "")
            com.AddBoolean("@ISCOMPANY", False)
            com.Execute()
        Else
            Dim rw As DataRow
            rw = DM.Phys.GetRowById(Room.Id)
            If rw IsNot Nothing Then
                rw.Item("CODE") = Room.Code
                rw.Item("LASTNAME") = Room.Name
                rw.Item("ROOM") = True
                DM.Phys.SaveRowById(rw, Room.Id)
            End If
        End If
        Return True
    End Function


End Class
