Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
''' <summary>
''' Reads the records of an ESRI shapefile (.shp with its .shx and .dbf) and copies chosen records
''' into a new shapefile. A record number is 1-based; it is the feature's GISID and its .dbf row + 1.
''' </summary>
Module modShapeFile

    ''' <summary>
    ''' All record contents of the .shp (shape type and geometry, without the 8-byte record header),
    ''' in record order.
    ''' </summary>
    Public Function ReadShapeRecords(ByVal shpPath As String) As ArrayList
        Dim br As New BinaryReader(File.OpenRead(shpPath))
        Dim colRecords As New ArrayList
        br.BaseStream.Seek(100, SeekOrigin.Begin)
        ' Each record header holds the record number and the content length in 16-bit words,
        ' both big-endian.
        Do While br.BaseStream.Position + 8 <= br.BaseStream.Length
            br.ReadInt32()
            colRecords.Add(br.ReadBytes(BigEndian(br.ReadInt32()) * 2))
        Loop
        br.Close()
        Return colRecords
    End Function

    ''' <summary>
    ''' The content of record gisId, or Nothing when there is no such record.
    ''' </summary>
    Public Function ReadShapeRecord(ByVal shpPath As String, ByVal gisId As Integer) As Byte()
        Dim colRecords As ArrayList = ReadShapeRecords(shpPath)
        If gisId < 1 Or gisId > colRecords.Count Then Return Nothing
        Return colRecords(gisId - 1)
    End Function

    ''' <summary>
    ''' The text of field strField in row gisId of a .dbf, trimmed; "" when the field or row is missing.
    ''' </summary>
    Public Function ReadDbfValue(ByVal dbfPath As String, ByVal gisId As Integer, ByVal strField As String) As String
        Dim br As New BinaryReader(File.OpenRead(dbfPath))
        br.ReadBytes(4)
        Dim lngRecords As Integer = br.ReadInt32()
        Dim intHeaderLen As Integer = br.ReadInt16()
        Dim intRecordLen As Integer = br.ReadInt16()
        Dim intOffset As Integer = 1 ' the deletion flag comes first
        Dim intPos As Integer = 32
        ReadDbfValue = ""
        ' Field descriptors are 32 bytes each and end with a 13 byte.
        Do While intPos + 32 <= intHeaderLen
            br.BaseStream.Seek(intPos, SeekOrigin.Begin)
            Dim bytName() As Byte = br.ReadBytes(11)
            If bytName(0) = 13 Then Exit Do
            br.BaseStream.Seek(intPos + 16, SeekOrigin.Begin)
            Dim intLen As Integer = br.ReadByte()
            If System.Text.Encoding.ASCII.GetString(bytName).Split(Chr(0))(0) = strField Then
                If gisId >= 1 And gisId <= lngRecords Then
                    br.BaseStream.Seek(intHeaderLen + CLng(gisId - 1) * intRecordLen + intOffset, SeekOrigin.Begin)
                    ReadDbfValue = System.Text.Encoding.GetEncoding(1252).GetString(br.ReadBytes(intLen)).Trim()
                End If
                Exit Do
            End If
            intOffset = intOffset + intLen
            intPos = intPos + 32
        Loop
        br.Close()
    End Function

    ''' <summary>
    ''' Writes the records gisIds of srcBase (.shp/.shx/.dbf, path without extension) as a new
    ''' shapefile outBase, renumbered 1..n in the given order, with the matching .dbf rows and the .prj.
    ''' </summary>
    Public Sub WriteShapeSubset(ByVal srcBase As String, ByVal gisIds() As Integer, ByVal outBase As String)
        Dim colRecords As ArrayList = ReadShapeRecords(srcBase & ".shp")
        Dim bytHeader() As Byte = ReadFileStart(srcBase & ".shp", 100)
        Dim shp As New BinaryWriter(File.Create(outBase & ".shp"))
        Dim shx As New BinaryWriter(File.Create(outBase & ".shx"))
        Dim dbfIn As New BinaryReader(File.OpenRead(srcBase & ".dbf"))
        Dim dbf As New BinaryWriter(File.Create(outBase & ".dbf"))
        Dim xMin, yMin, xMax, yMax As Double
        xMin = Double.MaxValue : yMin = Double.MaxValue : xMax = Double.MinValue : yMax = Double.MinValue
        Dim i As Integer
        Dim lngWords As Integer = 50
        shp.Write(bytHeader) : shx.Write(bytHeader)
        ' dBASE header: the record count at byte 4, header and record lengths at 8 and 10.
        Dim bytDbfHeader() As Byte = dbfIn.ReadBytes(12)
        Dim intHeaderLen As Integer = BitConverter.ToInt16(bytDbfHeader, 8)
        Dim intRecordLen As Integer = BitConverter.ToInt16(bytDbfHeader, 10)
        dbfIn.BaseStream.Seek(0, SeekOrigin.Begin)
        bytDbfHeader = dbfIn.ReadBytes(intHeaderLen)
        BitConverter.GetBytes(gisIds.Length).CopyTo(bytDbfHeader, 4)
        dbf.Write(bytDbfHeader)
        For i = 0 To gisIds.Length - 1
            Dim bytRecord() As Byte = colRecords(gisIds(i) - 1)
            shx.Write(BigEndian(lngWords)) : shx.Write(BigEndian(bytRecord.Length \ 2))
            shp.Write(BigEndian(i + 1)) : shp.Write(BigEndian(bytRecord.Length \ 2)) : shp.Write(bytRecord)
            lngWords = lngWords + 4 + bytRecord.Length \ 2
            ' Points carry X,Y at byte 4; the other types a box xmin,ymin,xmax,ymax there. Null
            ' shapes (4 bytes) have neither.
            Dim isPoint As Boolean = (BitConverter.ToInt32(bytRecord, 0) Mod 10 = 1)
            If bytRecord.Length >= 36 Or (isPoint And bytRecord.Length >= 20) Then
                xMin = Math.Min(xMin, BitConverter.ToDouble(bytRecord, 4)) : yMin = Math.Min(yMin, BitConverter.ToDouble(bytRecord, 12))
                xMax = Math.Max(xMax, BitConverter.ToDouble(bytRecord, IIf(isPoint, 4, 20)))
                yMax = Math.Max(yMax, BitConverter.ToDouble(bytRecord, IIf(isPoint, 12, 28)))
            End If
            dbfIn.BaseStream.Seek(intHeaderLen + CLng(gisIds(i) - 1) * intRecordLen, SeekOrigin.Begin)
            dbf.Write(dbfIn.ReadBytes(intRecordLen))
        Next
        dbf.Write(CByte(26))
        ' File lengths (in words) at byte 24, the box at byte 36.
        For Each bw As BinaryWriter In New BinaryWriter() {shp, shx}
            bw.Seek(24, SeekOrigin.Begin)
            bw.Write(BigEndian(CInt(bw.BaseStream.Length \ 2)))
            If xMax >= xMin Then
                bw.Seek(36, SeekOrigin.Begin)
                bw.Write(xMin) : bw.Write(yMin) : bw.Write(xMax) : bw.Write(yMax)
            End If
            bw.Close()
        Next
        dbf.Close()
        dbfIn.Close()
        If File.Exists(srcBase & ".prj") Then File.Copy(srcBase & ".prj", outBase & ".prj", True)
    End Sub

    Private Function ReadFileStart(ByVal strPath As String, ByVal intCount As Integer) As Byte()
        Dim br As New BinaryReader(File.OpenRead(strPath))
        ReadFileStart = br.ReadBytes(intCount)
        br.Close()
    End Function

    ''' <summary>
    ''' Swaps the byte order of a 32-bit integer (shapefile headers are big-endian).
    ''' </summary>
    Public Function BigEndian(ByVal intValue As Integer) As Integer
        Dim bytValue() As Byte = BitConverter.GetBytes(intValue)
        Array.Reverse(bytValue)
        Return BitConverter.ToInt32(bytValue, 0)
    End Function

End Module
