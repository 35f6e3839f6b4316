' Builds an index file of fixed-size blocks for a set of tags and writes it in one pass. Callers
' register each tag with AddIndex, which keeps four parallel lists indexed by tag position. They
' then call Save, which deletes any existing file, builds the block objects in memory, opens a new
' file and writes the blocks through a shared BinaryWriter. The output is a 1024-byte header, one
' 512-byte tags block, then three 512-byte blocks per tag in the order Blk1, Blk2, Blk3, so tag
' i's Blk1 starts at 1536 + 1536*i. The numeric prefixes of the field names give each field's byte
' offset within its block.
Imports System.IO
Public Class DbfIndexer
    Implements IDisposable

    Private CDXFile As FileStream = Nothing
    Private Writer As BinaryWriter = Nothing

    ''' <summary>
    ''' The four public lists are parallel: entry i of each belongs to the same tag. AddIndex adds
    ''' to all four together, so their counts match, which CreateTagsAndBloks and SaveTagsAndBloks
    ''' rely on when they index them by the tag count.
    ''' </summary>
    Public arExpr As New ArrayList               'circa In       Parameter
    Public arTag As New ArrayList                'circa In       Parameter
    Public arFldType As New ArrayList               'circa Parameter
    Public arExprFldLen As New ArrayList         'circa In       Parameter
    Public CDXFileName As String

    Private BlkHeader As CDXHeader                        'Circa      internal
    Private BlkTags As CDXBlkTags                         'Circa      internal
    ''' <summary>
    ''' One block object per tag, at the tag's list position, rebuilt on every Save.
    ''' </summary>
    Private arBlk1 As New ArrayList                'Circa      internal
    Private arBlk2 As New ArrayList                'Circa      internal
    Private arBlk3 As New ArrayList                'Circa      internal

    ''' <summary>
    ''' The steps must run in this order: blocks are built before the file exists, and CreateNew in
    ''' CreateOpenCDXFile fails if the file is present, so the delete comes first. An exception
    ''' while opening is not caught here and leaves Save.
    ''' </summary>
    Public Function Save(sCDXFileName As String) As Boolean
        CDXFileName = sCDXFileName
        If DeleteFile(CDXFileName) = False Then Return False
        If CreateTagsAndBloks() = False Then Return False
        If CreateHeader() = False Then Return False
        If CreateOpenCDXFile() = False Then Return False
        ' A failed write still closes the file before False is returned.
        If SaveHeader() = False OrElse SaveTagsAndBloks() = False Then
            CloseCDXFile()
            Return False
        End If
        If CloseCDXFile() = False Then Return False
        Return True
    End Function

    Public Sub New()
    End Sub

    Public Sub AddIndex(sFldType As String, nExprFldLen As Integer, sTag As String, sExpr As String)
        If sFldType = "D" Then mse("Er409:Not Checked!")

        ' Expressions are stored lowercase and tags uppercase, so "Name " and "name" give the same
        ' tag text.
        sExpr = sExpr.Trim.ToLower
        sTag = sTag.Trim.ToUpper
        ' Ten matches the header's LenKey of 10 and keeps the trail count (10 minus the length) in
        ' _FillBlkTags non-negative.
        If sTag.Length > 10 Then mse("Tag too long!") : Exit Sub

        ' The used space is 25 plus, for each tag already added and the new one, its name length plus 3. Past 512
        ' the new tag is not added.
        Dim UsedLen As Integer = 25 : Dim i As Integer
        ' For example, with NAME and CITY stored and ZIP being added: 25 + 7 + 7 + 6 = 45.
        For i = 0 To arTag.Count - 1
            UsedLen = UsedLen + CStr(arTag(i)).Length + 3
        Next
        UsedLen = UsedLen + sTag.Length + 3
        If UsedLen > 512 Then mse("To many tags!") : Exit Sub

        arExpr.Add(sExpr)
        arTag.Add(sTag)
        arFldType.Add(sFldType)
        arExprFldLen.Add(nExprFldLen)
    End Sub

    Private Function CreateTagsAndBloks() As Boolean
        Dim i As Integer : Dim sTag As String : Dim sExpr As String : Dim sFldType As String : Dim nExprFldLen As Integer
        BlkTags = New CDXBlkTags
        ' Clearing the block lists makes a repeated Save rebuild from the current tags instead of
        ' appending to the old blocks.
        arBlk1.Clear() : arBlk2.Clear() : arBlk3.Clear()
        _FillBlkTags(BlkTags)

        For i = 0 To arTag.Count - 1
            Dim Blk1 As New CDXBlk1 : Dim Blk2 As New CDXBlk2 : Dim Blk3 As New CDXBlk3
            arBlk1.Add(Blk1) : arBlk2.Add(Blk2) : arBlk3.Add(Blk3)
            sTag = arTag(i)
            sExpr = arExpr(i)
            sFldType = arFldType(i)
            nExprFldLen = arExprFldLen(i)

            _FillBlk1(Blk1, i, sExpr, nExprFldLen)
            _FillBlk2(Blk2, sExpr)
            _FillBlk3(Blk3, sFldType)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds the tags block: one 3-byte entry per tag from the start of the key area, with the tag
    ''' names packed at its end.
    ''' </summary>
    Private Function _FillBlkTags(lBlk As CDXBlkTags) As Boolean
        Dim i As Integer : Dim sAdminTagsAll As String = "" : Dim sTagFld As String
        For i = 0 To arTag.Count - 1
            sTagFld = arTag(i)
            ' Prepending reverses the order: tags NAME then CITY give "CITYNAME", so the
            ' last-added name sits lowest in the key area.
            sAdminTagsAll = sTagFld & sAdminTagsAll
            ' With BitsPerRecord 16, the first two bytes of each entry read little-endian give
            ' (i+1)*1536, the file offset of that tag's Blk1 (1536 for tag 0, 3072 for tag 1). The
            ' third byte's high nibble holds the trail count 10 minus the name length, e.g. 6*16 =
            ' 96 for NAME.
            lBlk._0024_0511_IndexKeys(i * 3 + 0) = 0
            lBlk._0024_0511_IndexKeys(i * 3 + 1) = (i + 1) * 6
            lBlk._0024_0511_IndexKeys(i * 3 + 2) = (10 - sTagFld.Length) * 16
        Next

        lBlk._0002_0003_NumberKeys = arTag.Count
        ' Free space is what is left of the 488-byte key area after the entries and the names:
        ' NAME and CITY give 488 - 6 - 8 = 474.
        lBlk._0012_0013_FreeSpaceNode = 488 - 3 * arTag.Count - sAdminTagsAll.Length

        ' The split of 16 + 4 + 4 bits fills the 3 bytes of BytesHold, and each mask is 2^4 - 1.
        lBlk._0018_DuplicateByteCountMask = 15
        lBlk._0019_TrailByteCountMask = 15
        lBlk._0020_BitsPerRecord = 16
        lBlk._0021_BitsPerDuplicate = 4
        lBlk._0022_BitsPerTrail = 4
        lBlk._0023_BytesHold = 3

        ' Names are right-aligned so the last character lands at index 487; 8 characters occupy
        ' indexes 480 to 487.
        For i = 0 To sAdminTagsAll.Length - 1
            lBlk._0024_0511_IndexKeys(488 - sAdminTagsAll.Length + i) = Asc(sAdminTagsAll.Chars(i))
        Next
    End Function

    Private Function _FillBlk1(lBlk1 As CDXBlk1, nTagNumber As Integer, lExpr As String, nLenExprField As Byte) As Boolean
        ' Byte 0 stays 0, so offsets 0-1 read little-endian give (10 + 6*i)*256, e.g. 2560 for tag
        ' 0, which is where that tag's Blk3 is written.
        lBlk1._0001_NextBlk1A = 10 + nTagNumber * 6
        lBlk1._0012_PrevBlk1A = 4 + nTagNumber * 6
        ' The later assignment wins, so offset 12 holds the expression field length.
        lBlk1._0012_PrevBlk1A = nLenExprField

        lBlk1._0014_0015_P3 = 352 ' 100 = Doesn`t Unused and Duplicate cannot extend to previous node, 22X16 = 352 value bits portion 

        ' The +1 counts the zero byte that follows the expression in Blk2, e.g. "name" gives 5.
        lBlk1._0504_0505_LenExpr1 = lExpr.Length + 1
        lBlk1._0506_0507_P5 = 1
        lBlk1._0510_0511_LenExpr2 = lExpr.Length + 1
    End Function
    Private Function _FillBlk2(lBlk2 As CDXBlk2, lExpr As String) As Boolean
        Dim i As Integer
        ' Unfilled bytes stay 0, which supplies that terminating zero; an expression longer than
        ' 512 characters runs past the array and throws.
        For i = 0 To lExpr.Length - 1
            lBlk2._0000_0511_P1(i) = Asc(lExpr.Chars(i))
        Next
    End Function
    ''' <summary>
    ''' Builds each tag's empty leaf, with no keys and the full 488-byte area free; its bit layout
    ''' depends on the field type.
    ''' </summary>
    Private Function _FillBlk3(lBlk3 As CDXBlk3, sFldType As String) As Boolean
        lBlk3._0002_0003_NumberKeys = 0
        lBlk3._0012_0013_FreeSpaceNode = 488

        Select Case sFldType
            ' 18 + 3 + 3 = 24 bits, matching BytesHold 3, and the masks are 2^3 - 1. The bytes
            ' 255, 255, 3, 0 at offsets 14 to 17 read little-endian give 0x3FFFF, the 18-bit
            ' record mask.
            Case "I"
                lBlk3._0015_RecordNumber3 = 255
                lBlk3._0016_0017_RecordNumber2 = 3
                lBlk3._0018_DuplicateByteCountMask = 7
                lBlk3._0019_TrailByteCountMask = 7
                lBlk3._0020_BitsPerRecord = 18
                lBlk3._0021_BitsPerDuplicate = 3
                lBlk3._0022_BitsPerTrail = 3
            ' 12 + 6 + 6 = 24 bits, and the masks are 2^6 - 1. The bytes 255, 15, 0, 0 at offsets
            ' 14 to 17 give 0xFFF, the 12-bit record mask.
            Case "S"
                lBlk3._0015_RecordNumber3 = 15
                lBlk3._0016_0017_RecordNumber2 = 0
                lBlk3._0018_DuplicateByteCountMask = 63
                lBlk3._0019_TrailByteCountMask = 63
                lBlk3._0020_BitsPerRecord = 12
                lBlk3._0021_BitsPerDuplicate = 6
                lBlk3._0022_BitsPerTrail = 6
            ' Any other type leaves the record and bit fields at their class defaults.
            Case Else
                mse("Er511:" & sFldType)
        End Select
        lBlk3._0023_BytesHold = 3
        Return True
    End Function

    '''save
    Private Function SaveTagsAndBloks() As Boolean
        ' Writes the tags block and then, for each tag, Blk1, Blk2 and Blk3 back to back. The
        ' first failed block stops the loop, leaving a partial file that Save closes.
        Dim i As Integer : Dim Blk1 As CDXBlk1 : Dim Blk2 As CDXBlk2 : Dim Blk3 As CDXBlk3

        If _SaveBlkTags(BlkTags) = False Then Return False

        For i = 0 To arTag.Count - 1
            Blk1 = arBlk1(i)
            Blk2 = arBlk2(i)
            Blk3 = arBlk3(i)
            If _SaveBlk1(Blk1) = False Then Return False
            If _SaveBlk2(Blk2) = False Then Return False
            If _SaveBlk3(Blk3) = False Then Return False
        Next
        Return True
    End Function

    Private Function _SaveBlkTags(lBlk As CDXBlkTags) As Boolean
        ' WriteError is shared by all the write helpers. Each block writer resets it, lets every
        ' field be attempted, and checks it once at the end.
        WriteError = False
        Write2(lBlk._0000_0001_NodeAttributes)
        Write2(lBlk._0002_0003_NumberKeys)
        Write4(lBlk._0004_0007_LeftNode)
        Write4(lBlk._0008_0011_RightNode)
        Write2(lBlk._0012_0013_FreeSpaceNode)
        Write2(lBlk._0014_0015_RecordNumber1)
        Write2(lBlk._0016_0017_RecordNumber2)
        Write1(lBlk._0018_DuplicateByteCountMask)
        Write1(lBlk._0019_TrailByteCountMask)
        Write1(lBlk._0020_BitsPerRecord)
        Write1(lBlk._0021_BitsPerDuplicate)
        Write1(lBlk._0022_BitsPerTrail)
        Write1(lBlk._0023_BytesHold)
        ' WriteB writes the whole array, so its declared size of 488 brings the block to 24 + 488
        ' = 512 bytes.
        WriteB(lBlk._0024_0511_IndexKeys)
        If WriteError Then mse("Error writing CDX Blk1") : Return False Else Return True
    End Function

    Private Function SaveHeader() As Boolean
        If _SaveBlkHeader(BlkHeader) = False Then Return False
        Return True

    End Function

    ''' <summary>
    ''' The field widths sum to 512 before KeyExprUnc and to 1024 with it.
    ''' </summary>
    Private Function _SaveBlkHeader(lBlkHd As CDXHeader) As Boolean
        WriteError = False
        Write4(lBlkHd._0000_0003_pnToRootNode)
        Write4(lBlkHd._0004_0007_pnToFreeNodeList)
        Write4(lBlkHd._0008_0011_Res1)
        Write2(lBlkHd._0012_0013_LenKey)
        Write1(lBlkHd._0014_IndexOption)
        Write1(lBlkHd._0015_IndexSignature)
        Write4(lBlkHd._0016_0019_Res2)
        Write4(lBlkHd._0020_0023_Res3)
        Write4(lBlkHd._0024_0027_Res4)
        Write4(lBlkHd._0028_0031_Res5)
        Write4(lBlkHd._0032_0035_Res6)
        WriteB(lBlkHd._0036_0501_Res7)
        Write2(lBlkHd._0502_0503_Ascending)
        Write2(lBlkHd._0504_0505_Res8)
        Write2(lBlkHd._0506_0507_ForExpr)
        Write2(lBlkHd._0508_0509_Res9)
        Write2(lBlkHd._0510_0511_KeyExpr)
        WriteB(lBlkHd._0512_1023_KeyExprUnc)
        If WriteError Then mse("Error writing CDX Header") : Return False Else Return True
    End Function
    ''' <summary>
    ''' 1 + 1 + 10 + 1 + 1 + 2 + 488 + 8 = 512 bytes.
    ''' </summary>
    Private Function _SaveBlk1(lBlk As CDXBlk1) As Boolean
        WriteError = False
        Write1(lBlk._0000_P1A)
        Write1(lBlk._0001_NextBlk1A)
        WriteB(lBlk._0002_0011_Res1)
        Write1(lBlk._0012_PrevBlk1A)
        Write1(lBlk._0013_P2)
        Write2(lBlk._0014_0015_P3)
        WriteB(lBlk._0016_0503_Res2)
        Write2(lBlk._0504_0505_LenExpr1)
        Write2(lBlk._0506_0507_P5)
        Write2(lBlk._0508_0509_P6)
        Write2(lBlk._0510_0511_LenExpr2)
        If WriteError Then mse("Error writing CDX Blk2") : Return False Else Return True
    End Function
    Private Function _SaveBlk2(lBlk As CDXBlk2) As Boolean
        WriteError = False
        WriteB(lBlk._0000_0511_P1)
        If WriteError Then mse("Error writing CDX Blk3") : Return False Else Return True

    End Function
    Private Function _SaveBlk3(lBlk As CDXBlk3) As Boolean
        WriteError = False
        Write2(lBlk._0000_0001_NodeAttributes)
        Write2(lBlk._0002_0003_NumberKeys)
        Write4(lBlk._0004_0007_LeftNode)
        Write4(lBlk._0008_0011_RightNode)
        Write2(lBlk._0012_0013_FreeSpaceNode)
        Write1(lBlk._0014_RecordNumber1)
        Write1(lBlk._0015_RecordNumber3)
        Write2(lBlk._0016_0017_RecordNumber2)
        Write1(lBlk._0018_DuplicateByteCountMask)
        Write1(lBlk._0019_TrailByteCountMask)
        Write1(lBlk._0020_BitsPerRecord)
        Write1(lBlk._0021_BitsPerDuplicate)
        Write1(lBlk._0022_BitsPerTrail)
        Write1(lBlk._0023_BytesHold)
        WriteB(lBlk._0024_0511_IndexKeys)
        If WriteError Then mse("Error writing CDX Blk1") : Return False Else Return True
    End Function

    Private Function CreateHeader() As Boolean
        BlkHeader = New CDXHeader
        Return True
    End Function

    ''' <summary>
    ''' BinaryWriter.Close also closes the stream it wraps; closing the stream again after that has
    ''' no further effect.
    ''' </summary>
    Private Function CloseCDXFile() As Boolean
        Writer.Close()
        CDXFile.Close()
        Return True
    End Function

    ''' <summary>
    ''' File.Delete does not throw when the file is absent, so False comes only from errors such as
    ''' a locked file or a bad path.
    ''' </summary>
    Public Function DeleteFile(ByVal FullFileName As String) As Boolean
        Try
            File.Delete(FullFileName)
        Catch
            mse("Cannot delete file:" & FullFileName) : Return False
        End Try
        Return True
    End Function

    Private Function CreateOpenCDXFile() As Boolean
        CDXFile = New FileStream(CDXFileName, FileMode.CreateNew)
        Writer = New BinaryWriter(CDXFile)
        Return True
    End Function

    ''' <summary>
    ''' Set by any helper whose write throws. The helpers also return a per-call result, but the
    ''' callers read only this flag.
    ''' </summary>
    Dim WriteError As Boolean
    Private Function Write1(nValue As Byte) As Boolean
        Try
            Writer.Write(nValue)
        Catch
            WriteError = True : Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' BinaryWriter writes Short and Integer values little-endian, which the offset arithmetic
    ''' above relies on.
    ''' </summary>
    Private Function Write2(nValue As Short) As Boolean
        Try
            Writer.Write(nValue)
        Catch
            WriteError = True : Return False
        End Try
        Return True
    End Function
    Private Function Write4(nValue As Integer) As Boolean
        Try
            Writer.Write(nValue)
        Catch
            WriteError = True : Return False
        End Try
        Return True
    End Function

    Private Function WriteB(sStr As Byte()) As Boolean
        Try
            Writer.Write(sStr)
        Catch
            WriteError = True : Return False
        End Try
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only drops the references; the file itself is closed by CloseCDXFile during Save.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            CDXFile = Nothing
            Writer = Nothing
        End If
    End Sub
End Class

Public Class CDXHeader
    '''SaveHeader
    Friend _0000_0003_pnToRootNode As Integer = 1024
    Friend _0004_0007_pnToFreeNodeList As Integer = 0
    Friend _0008_0011_Res1 As Integer = 0

    ''' <summary>
    ''' Ten is the same maximum tag length that AddIndex enforces.
    ''' </summary>
    Friend _0012_0013_LenKey As Short = 10
    Friend _0014_IndexOption As Byte = 224
    Friend _0015_IndexSignature As Byte = 1

    Friend _0016_0019_Res2 As Integer = 0
    Friend _0020_0023_Res3 As Integer = 0
    Friend _0024_0027_Res4 As Integer = 0
    Friend _0028_0031_Res5 As Integer = 0
    Friend _0032_0035_Res6 As Integer = 0
    ''' <summary>
    ''' Array bounds are inclusive, so (465) gives 466 bytes, filling offsets 36 to 501.
    ''' </summary>
    Friend _0036_0501_Res7(465) As Byte 'IGNORED

    Friend _0502_0503_Ascending As Short = 0
    Friend _0504_0505_Res8 As Short = 1
    Friend _0506_0507_ForExpr As Short = 1
    Friend _0508_0509_Res9 As Short = 0
    Friend _0510_0511_KeyExpr As Short = 1
    Friend _0512_1023_KeyExprUnc(511) As Byte 'IGNORED

    Public Length As Integer = 1024

End Class

Public Class CDXBlkTags
    'Blk 1              '''SaveBlk1
    Friend _0000_0001_NodeAttributes As Short = 3
    Friend _0002_0003_NumberKeys As Short = 0
    Friend _0004_0007_LeftNode As Integer = -1
    Friend _0008_0011_RightNode As Integer = -1
    Friend _0012_0013_FreeSpaceNode As Short = 0
    ''' <summary>
    ''' -1 as a Short writes FF FF; with RecordNumber2 at 0, the four bytes at offsets 14 to 17 give
    ''' 0xFFFF, the 16-bit record mask for BitsPerRecord 16.
    ''' </summary>
    Friend _0014_0015_RecordNumber1 As Short = -1
    Friend _0016_0017_RecordNumber2 As Short = 0
    Friend _0018_DuplicateByteCountMask As Byte = 0
    Friend _0019_TrailByteCountMask As Byte = 0
    Friend _0020_BitsPerRecord As Byte = 0
    Friend _0021_BitsPerDuplicate As Byte = 0
    Friend _0022_BitsPerTrail As Byte = 0
    Friend _0023_BytesHold As Byte = 3
    Friend _0024_0511_IndexKeys(487) As Byte
    Public Length As Integer = 512
End Class

Public Class CDXBlk1
    '''SaveBlk2
    Friend _0000_P1A As Byte          '00H'
    Friend _0001_NextBlk1A As Byte
    Friend _0002_0011_Res1(9) As Byte 'IGNORED
    Friend _0012_PrevBlk1A As Byte
    Friend _0013_P2 As Byte          '00H'

    Friend _0014_0015_P3 As Short

    ''' <summary>
    ''' 488 bytes cover offsets 16 to 503.
    ''' </summary>
    Friend _0016_0503_Res2(487) As Byte 'IGNORED
    Friend _0504_0505_LenExpr1 As Short
    Friend _0506_0507_P5 As Short
    Friend _0508_0509_P6 As Short        '0000H
    Friend _0510_0511_LenExpr2 As Short
    Public Length As Integer = 512
End Class
Public Class CDXBlk2
    ''' <summary>
    ''' Holds the key expression text written by _FillBlk2.
    ''' </summary>
    Friend _0000_0511_P1(511) As Byte
    Public Length As Integer = 512
End Class
Public Class CDXBlk3
    Friend _0000_0001_NodeAttributes As Short = 3
    Friend _0002_0003_NumberKeys As Short = 0
    Friend _0004_0007_LeftNode As Integer = -1
    Friend _0008_0011_RightNode As Integer = -1
    Friend _0012_0013_FreeSpaceNode As Short = 0
    ''' <summary>
    ''' 255 is the low byte of the record mask in every leaf; _FillBlk3 sets the next three bytes.
    ''' </summary>
    Friend _0014_RecordNumber1 As Byte = 255
    Friend _0015_RecordNumber3 As Byte
    Friend _0016_0017_RecordNumber2 As Short = 0
    Friend _0018_DuplicateByteCountMask As Byte = 0
    Friend _0019_TrailByteCountMask As Byte = 0
    Friend _0020_BitsPerRecord As Byte = 0
    Friend _0021_BitsPerDuplicate As Byte = 0
    Friend _0022_BitsPerTrail As Byte = 0
    Friend _0023_BytesHold As Byte = 3
    Friend _0024_0511_IndexKeys(487) As Byte
    Public Length As Integer = 512
End Class
