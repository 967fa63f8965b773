' Checks the IO helpers: reading a CSV file row by row, saving and loading an object as XML in a
' temporary directory, and the polymorphic serializer, which writes a derived type through its
' base type and reads both its own files and plain XML. Equipment and Pump are the base and
' derived pair; XmlInclude on the base lets the XML serializer accept a Pump where an Equipment is
' declared.
Imports System.IO
Imports System.Xml.Serialization
Imports GalviNor.Util.IO

Public Class IOTests

    <XmlInclude(GetType(Pump))>
    Public Class Equipment
        Public Property Name As String
    End Class

    Public Class Pump
        Inherits Equipment
        Public Property Power As Decimal
    End Class

    <Fact>
    Public Sub ReadsCsvRows()
        Dim fileName As String = Path.GetTempFileName()
        ' The second row has an empty middle field and the file ends with a line feed, so ReadRow
        ' must give an empty string for that field and no extra row after the last line.
        File.WriteAllText(fileName, "T,P,H" & vbLf & "373.15,,2676" & vbLf)
        Dim row As New CsvRow()
        Using reader As New CsvFileReader(fileName)
            Assert.True(reader.ReadRow(row))
            Assert.Equal({"T", "P", "H"}, row.ToArray())
            Assert.True(reader.ReadRow(row))
            Assert.Equal({"373.15", "", "2676"}, row.ToArray())
            Assert.False(reader.ReadRow(row))
        End Using
        File.Delete(fileName)
    End Sub

    <Fact>
    Public Sub RoundTripsXmlWithIOHelpers()
        Dim directory As String = GalviNor.Util.IO.IO.GetTemporaryDirectory()
        Dim fileName As String = Path.Combine(directory, "pump.xml")
        GalviNor.Util.IO.IO.Serialize(New Pump With {.Name = "P-1", .Power = 7.5D}, fileName, GetType(Pump))
        Dim pump As Pump = CType(GalviNor.Util.IO.IO.Deserialize(fileName, GetType(Pump)), Pump)
        Assert.Equal("P-1", pump.Name)
        Assert.Equal(7.5D, pump.Power)

        ' With True, EmptyDirectory removes the directory itself as well as its contents.
        GalviNor.Util.IO.IO.EmptyDirectory(directory, True)
        Assert.False(System.IO.Directory.Exists(directory))
    End Sub

    <Fact>
    Public Sub RoundTripsDerivedTypeWithPolymorphicSerializer()
        Dim fileName As String = Path.GetTempFileName()
        Dim serializer As New PolymorphicSerializer(Of Equipment)()
        serializer.Serialize(New Pump With {.Name = "P-2", .Power = 3D}, fileName)
        Dim pump As Pump = Assert.IsType(Of Pump)(serializer.Deserialize(fileName))
        Assert.Equal("P-2", pump.Name)
        Assert.Equal(3D, pump.Power)

        ' A plain (not compressed) XML file is read too.
        Using writer As New StreamWriter(fileName)
            PolymorphicSerializer(Of Equipment).Serializer.Serialize(writer, New Equipment With {.Name = "E-1"})
        End Using
        Assert.Equal("E-1", serializer.Deserialize(fileName).Name)
        File.Delete(fileName)
    End Sub

End Class
