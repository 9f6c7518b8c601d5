Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces
Imports LORVAVEX.MINETRA.Satelites.ReciboNET
Imports NPOI.HSSF.UserModel

''' <summary>
''' Import of payroll files (issue 10): each layout imports two employees, the second with a broken
''' field; the good receipt is stored, the bad one carries its error and the log entry counts both
''' rows and the one receipt stored.
''' </summary>
Public Class ImportersTests
    Implements IClassFixture(Of InstallFixture)

    ''' <summary>
    ''' One temp folder shared by every test of the class. The files written into it are named by
    ''' Key, so they don't collide.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ImportersTests")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own Key. The Key serves as
    ''' the payroll key and the file name, which keeps receipts from earlier runs out of the way.
    ''' </summary>
    Private ReadOnly Key As String = "T" & DateTime.Now.Ticks.ToString()

    Public Sub New(Fixture As InstallFixture)
        ' CreateDirectory does nothing when the folder already exists, so each instance may call
        ' it.
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>
    ''' The batch's rows stored in eRecibos.
    ''' </summary>
    Private Shared Function Stored(ds As CLS_BookDataset) As CLS_BookDataset
        ' Every row of one import shares the log entry's IdBitacora. Row 0's value picks the
        ' stored rows, for example "IdBitacora = 7".
        Return New CLS_BookDataset("eRecibos", String.Format("IdBitacora = {0}", ds.HeaderTable.Rows(0)("IdBitacora")))
    End Function

    Private Shared Sub AssertImported(ds As CLS_BookDataset, BadField As String)
        Assert.Equal(2, ds.HeaderTable.Rows.Count)
        ' ToString turns a DBNull error into "", so the good row passes whether its error is empty
        ' or null.
        Assert.Equal("", ds.HeaderTable.Rows(0)("ErrorMessage").ToString())
        Assert.Contains(BadField, ds.HeaderTable.Rows(1)("ErrorMessage").ToString())
        ' The log entry is read back by the IdBitacora of the first row.
        Dim Bitacora = New CLS_BitacoraBAL().GetentityObject(CInt(ds.HeaderTable.Rows(0)("IdBitacora")))
        Assert.Equal(2, Bitacora.NumRegistros)
        Assert.Equal(1, Bitacora.NumRecibos)
        Assert.True(Bitacora.HasError)
    End Sub

    ''' <summary>
    ''' BadColumn indexes Columns. Index 2 is RFC, 13 is TipoPercepcion_Deduccion (999 is off the
    ''' catalogue) and 18 is Total (left empty).
    ''' </summary>
    <Theory>
    <InlineData("1.0", 2, "RFC MAL", "RFC")>
    <InlineData("1.2", 13, "999", "catalogo del SAT")>
    <InlineData("1.0", 18, "", "Falta el valor de Total")>
    Public Sub Excel_StoresTheGoodReceipt_AndRefusesItsKeyOnceGenerated(Version As String, BadColumn As Integer, BadValue As String, BadMessage As String)
        Dim Columns() As String = {"ClaveNomina", "TipoRegistro", "RFC", "RazonSocial", "NumEmpleado", "Curp", "FechaPago", "FechaInicialPago", "FechaFinalPago", "NumDiasPagados", "TipoRegimen", "PeriodicidadPago", "TipoNomina", "TipoPercepcion_Deduccion", "Clave", "Concepto", "ImporteGravado", "ImporteExento", "Total"}
        Dim Good() As String = {Key, "DP", "PEPJ800101AB1", "Juan Perez", "1", "PEPJ800101HJCRRN01", "2016-07-15", "2016-07-01", "2016-07-15", "15", "02", "04", "O", "001", "001", "Sueldo", "1000", "0", "1000"}
        ' Clone makes a separate array, so breaking Bad leaves Good untouched.
        Dim Bad() As String = Good.Clone()
        Bad(BadColumn) = BadValue : Bad(4) = "2"
        Dim FilePath = Path.Combine(Folder, Key & ".xls")
        Dim Book As New HSSFWorkbook()
        Dim Sheet = Book.CreateSheet("Recibos")
        ' Sheet row 0 holds the headers, row 1 the good values and row 2 the bad ones. The Select
        ' index gives the row. Every cell is written as text.
        For Each Line In {Columns, Good, Bad}.Select(Function(Values, Index) New With {Values, Index})
            Dim Row = Sheet.CreateRow(Line.Index)
            For Column = 0 To Line.Values.Length - 1
                Row.CreateCell(Column).SetCellValue(Line.Values(Column))
            Next
        Next
        Using Stream = File.Create(FilePath)
            Book.Write(Stream)
        End Using
        ' Version 1.0 uses the base importer and any other version uses the 1.2 subclass, both
        ' through the base type.
        Dim Importer As CLS_InterfaceExcel = If(Version = "1.0", New CLS_InterfaceExcel(), New CLS_InterfaceExcel_12())
        Dim ds As CLS_BookDataset = Nothing

        ' ds goes in as Nothing and comes back filled with the two imported rows.
        Importer.ImportDocument(FilePath, ds)
        AssertImported(ds, BadMessage)
        Call New CTRL_ImportExcel().Save(ds, "Pago Extra")

        Dim Rows = Stored(ds)
        Assert.Equal(1, Rows.HeaderTable.Rows.Count)
        Assert.Equal("1", Rows.HeaderTable.Rows(0)("NumEmpleado").ToString())
        ' Saving appends the payroll type, without its space, after a hyphen. For example, Key T5
        ' with "Pago Extra" is stored as "T5-PagoExtra".
        Assert.Equal(Key & "-PagoExtra", Rows.HeaderTable.Rows(0)("ClaveNomina").ToString())
        ' Once its receipt is generated the payroll key is on file.
        Rows.HeaderTable.Rows(0)("procesado") = 1
        Rows.Save()
        ' A fresh importer reads the same file into ds again. Row 0, the row that was good before,
        ' must now carry the already-exists error.
        Call If(Version = "1.0", New CLS_InterfaceExcel(), New CLS_InterfaceExcel_12()).ImportDocument(FilePath, ds)
        Assert.Contains("ya existe", ds.HeaderTable.Rows(0)("ErrorMessage").ToString())
    End Sub

    ''' <summary>
    ''' Builds one receipt block of the text layout. FE carries the key, RFC and total. Version 1.0
    ''' puts the employee and payment data on one GT line, while 1.2 splits them into GR (payment)
    ''' and RE (employee). DP adds the perception and FR closes the block.
    ''' </summary>
    Private Function TxtReceipt(Version As String, Employee As String, FechaPago As String) As String
        Dim Lines As New List(Of String) From {"FE|||||" & Key & "||||PEPJ800101AB1|Juan Perez||||||||||||||1000", "FD|Nomina"}
        If Version = "1.0" Then
            Lines.Add(String.Format("GT||{0}|PEPJ800101HJCRRN01|02||{1}|2016-07-01|2016-07-15|15|||||||||04", Employee, FechaPago))
        Else
            Lines.Add(String.Format("GR|O|{0}|2016-07-01|2016-07-15|15", FechaPago))
            Lines.Add(String.Format("RE|PEPJ800101HJCRRN01|||||||02|{0}||||04", Employee))
        End If
        Lines.AddRange({"DP|001|001|Sueldo|1000|0", "FR"})
        ' The trailing CRLF lets the blocks be joined one after another.
        Return String.Join(vbCrLf, Lines) & vbCrLf
    End Function

    <Theory>
    <InlineData("1.0", "2016-13-45", "La fecha '2016-13-45'")>
    <InlineData("1.2", "", "Falta el valor de FechaPago")>
    Public Sub Txt_StoresTheGoodReceipt_AndReportsTheBrokenOneAndAnUnknownRecord(Version As String, BadFechaPago As String, BadMessage As String)
        Dim FilePath = Path.Combine(Folder, Key & ".txt")
        ' Two blocks are followed by a line of unknown type ZZ. The second block carries the bad
        ' FechaPago.
        File.WriteAllText(FilePath, TxtReceipt(Version, "1", "2016-07-15") & TxtReceipt(Version, "2", BadFechaPago) & "ZZ|registro desconocido")
        Dim Importer As CLS_InterfaceTxt = If(Version = "1.0", New CLS_InterfaceTxt(), New CLS_InterfaceTxt_12())
        Dim ds As CLS_BookDataset = Nothing

        Importer.ImportDocument(FilePath, ds)
        AssertImported(ds, BadMessage)
        ' The unknown record is reported in the importer's ErroMessage and not as a row, since
        ' AssertImported already counted exactly two.
        Assert.Contains("'ZZ'", Importer.ErroMessage)
        Call New CTRL_ImportTXT().Save(ds, "Pago Extra")

        Dim Rows = Stored(ds).HeaderTable
        Assert.Equal(1, Rows.Rows.Count)
        Assert.Equal("1", Rows.Rows(0)("NumEmpleado").ToString())
    End Sub

    ''' <summary>
    ''' Writes a stamped CFDI 3.2 payroll receipt of this employee, named by its UUID, and returns its path.
    ''' </summary>
    Friend Shared Function XmlReceipt(Folder As String, Number As String, Rfc As String) As String
        Dim Uuid = Guid.NewGuid().ToString().ToUpper()
        Dim FilePath = Path.Combine(Folder, Uuid & ".xml")
        ' Number fills both folio and NumEmpleado, since {0} appears twice.
        File.WriteAllText(FilePath, String.Format(
            "<?xml version=""1.0"" encoding=""UTF-8""?><cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:nomina=""http://www.sat.gob.mx/nomina"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" version=""3.2"" serie=""N"" folio=""{0}"" subTotal=""1000"" total=""1000"" Moneda=""MXN"">" &
            "<cfdi:Emisor rfc=""AAA010101AAA"" nombre=""Empresa""/><cfdi:Receptor rfc=""{1}"" nombre=""Juan Perez""/><cfdi:Conceptos><cfdi:Concepto cantidad=""1"" descripcion=""Pago de nomina"" valorUnitario=""1000"" importe=""1000""/></cfdi:Conceptos>" &
            "<cfdi:Complemento><nomina:Nomina Version=""1.1"" NumEmpleado=""{0}"" CURP=""PEPJ800101HJCRRN01"" TipoRegimen=""2"" FechaPago=""2016-07-15"" FechaInicialPago=""2016-07-01"" FechaFinalPago=""2016-07-15"" NumDiasPagados=""15"" PeriodicidadPago=""Quincenal"">" &
            "<nomina:Percepciones><nomina:Percepcion TipoPercepcion=""001"" Clave=""001"" Concepto=""Sueldo"" ImporteGravado=""1000"" ImporteExento=""0""/></nomina:Percepciones></nomina:Nomina>" &
            "<tfd:TimbreFiscalDigital version=""1.0"" UUID=""{2}""/></cfdi:Complemento></cfdi:Comprobante>", Number, Rfc, Uuid))
        Return FilePath
    End Function

    <Fact>
    Public Sub Xml_StoresTheGoodStampedReceiptWithItsUuidAndText()
        ' The second file carries an RFC that fails, so it becomes the refused row.
        Dim Files As New List(Of String) From {XmlReceipt(Folder, "1", "PEPJ800101AB1"), XmlReceipt(Folder, "2", "RFC MAL")}
        Dim ds As CLS_BookDataset = Nothing

        Call New CLS_InterfaceXml().ImportDocument(Files.ToArray(), ds)
        AssertImported(ds, "RFC")
        Call New CTRL_ImportXml().Save(ds, "Pago Extra")

        Dim Rows = Stored(ds).HeaderTable
        Assert.Equal(1, Rows.Rows.Count)
        ' The stored UUID must equal the first file's name, and its XML the file's full text
        ' unchanged.
        Assert.Equal(Path.GetFileNameWithoutExtension(Files(0)), Rows.Rows(0)("UUID").ToString())
        Assert.Equal(File.ReadAllText(Files(0)), Rows.Rows(0)("XML").ToString())
    End Sub

End Class
