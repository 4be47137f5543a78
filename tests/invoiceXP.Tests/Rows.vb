Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>The example rows of shared/notes/lists.md, and the files and settings the tests start from.</summary>
Public Module Rows
    ''' <summary>
    ''' Several values packed into one cell with "|", the way the product cell packs its lines.
    ''' </summary>
    Public Const Delegat As String = "Ion Popescu|AB|123456|SPCLEP Sector 1|auto|B-01-ABC|15.03.2024|12:00"
    Public Const Intocmit As String = "Maria Ionescu|CI|XY|654321|2800101123456"

    ''' <summary>
    ''' 21 cells. Cells 17 to 19 stay empty until a receipt links to the invoice. Each product has
    ''' seven "|"-ended fields; in the default, 2 × 50 = 100, and 19% of it gives 19, so the total
    ''' is 119.
    ''' </summary>
    Public Function Invoice(Optional ByVal sNumber As String = "1001", Optional ByVal sProducts As String = "Produs A|buc|2|50|100|19%|19|", Optional ByVal sTotal As String = "119") As ListViewItem
        Return New ListViewItem({sNumber, "ABC", "15.03.2024", "30.03.2024", "SC Client SRL", "J40/123/2020", "RO123456", "Str. Exemplu 1", "Bucuresti", "RO49AAAA1B31007593840000", "Banca Test", Delegat, sProducts, "Plata prin OP", sTotal, "LEI", "1", "", "", "", Intocmit})
    End Function

    Public Function Proforma(Optional ByVal sNumber As String = "P-17") As ListViewItem
        Return New ListViewItem({sNumber, "15.03.2024", "30.03.2024", "SC Client SRL", "J40/123/2020", "RO123456", "Str. Exemplu 1", "Bucuresti", "RO49AAAA1B31007593840000", "Banca Test", Delegat, "Produs A|buc|2|50|100|19%|19|", "Plata prin OP", "119", "LEI", "1", Intocmit})
    End Function

    Public Function Receipt(Optional ByVal sNumber As String = "55") As ListViewItem
        Return New ListViewItem({sNumber, "CH", "15.03.2024", "SC Client SRL", "RO123456", "J40/123/2020", "Bucuresti", "Str. Exemplu 1", "119", "LEI", "1", "contravaloare factura ABC 1001"})
    End Function

    Public Function DeliveryNote(Optional ByVal sNumber As String = "7") As ListViewItem
        ' Here each product has only five fields and there is no VAT, so the total equals the 100
        ' net value.
        Return New ListViewItem({sNumber, "AVZ", "15.03.2024", "30.03.2024", "SC Client SRL", "J40/123/2020", "RO123456", "Str. Exemplu 1", "Bucuresti", "RO49AAAA1B31007593840000", "Banca Test", Delegat, "Produs A|buc|2|50|100|", "Livrare", "100", Intocmit})
    End Function

    Public Function EnglishInvoice(Optional ByVal sNumber As String = "INV-1") As ListViewItem
        ' Dates are month/day/year. One line at 10.00 plus 19% tax of 1.90 gives the total of
        ' 11.90.
        Return New ListViewItem({sNumber, "03/15/2024", "EUR", "John Doe", "1 Main St", "Springfield", "IL", "62701", "555-0100", "Jane Doe", "2 Oak Ave", "Shelbyville", "IL", "62565", "555-0101", "Alice", "PO-9", "03/16/2024", "Origin", "UPS", "Net 30", "2|Widget|5.00|10.00|", "10.00", "19", "1.90", "0.00", "11.90", "Thank you"})
    End Function

    ''' <summary>Writes the rows as frmMain's Export writes a list, to a new file of the given extension.</summary>
    Public Function ListFile(ByVal sExtension As String, ParamArray items() As ListViewItem) As String
        ' Each call writes into a new folder from TempFolder, so files from different calls never
        ' overwrite one another.
        Dim sPath As String = Path.Combine(TempFolder(), "list." & sExtension)
        Using st As New FileStream(sPath, FileMode.Create)
            ' An ArrayList of the rows, which is the shape the import reads back.
            Call New BinaryFormatter().Serialize(st, New ArrayList(items))
        End Using
        Return sPath
    End Function

    Public Function TempFolder() As String
        ' A new folder named by a GUID without hyphens on every call. Nothing here deletes it.
        Dim sPath As String = Path.Combine(Path.GetTempPath(), "invoiceXP-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sPath)
        Return sPath
    End Function
End Module

''' <summary>The program's settings file, emptied before each test.</summary>
Public Module Settings
    Public Sub Clear()
        ' Deletes the program's settings folder under the user's application data, recursively. A
        ' missing folder is skipped.
        Dim sFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "invoiceXP")
        If Directory.Exists(sFolder) Then Directory.Delete(sFolder, True)
    End Sub

    Public Sub Save(ByVal sKey As String, ByVal sValue As String)
        ' Writes one key through the program's own AppSettings in its PrivateFile mode, so the
        ' program reads the value the same way it stores its own.
        Call New invoiceXP.AppSettings(invoiceXP.AppSettings.Config.PrivateFile).SaveSetting(sKey, sValue)
    End Sub
End Module
