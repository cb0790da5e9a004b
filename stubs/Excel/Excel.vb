' Stand-in for Microsoft Excel's automation object "Excel.Application" - not Excel.
' Excel is a host program that is not on these machines. dlg_export_lst's XLS export reaches it
' late bound through GetObject(, "Excel.Application") / CreateObject("Excel.Application"); this
' file is compiled into LEX.exe (src/LEX.vbproj), where the VB runtime's CreateObject finds a class
' by its ProgId attribute (there is no COM here, and GetObject without a path always fails).
' It has only the members the export calls. The cells of each sheet are kept and written on
' SaveAs / Save, as XML Spreadsheet 2003 (SpreadsheetML: Workbook > Worksheet > Table > Row >
' Cell > Data, text values, hyperlinks as ss:HRef), which Workbooks.Open reads back so an export
' can append. Version says 11.0, the Excel of that form, so the export names the file .xls.
' Formatting calls (fonts, alignment, column widths, auto fit, auto filter, frozen panes,
' selection) are accepted and not kept.
Imports System.Runtime.InteropServices
Imports System.Xml

Namespace Excel

    <ProgId("Excel.Application")> _
    Public Class Application

        Public ReadOnly Property Version As String = "11.0"
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public ReadOnly Property ActiveWindow As New Window
        Public Property Selection As Range
        Public Property DisplayAlerts As Boolean = True

        ' Ends the stand-in: open workbooks are dropped unsaved.
        Public Sub Quit()
            Workbooks.books.Clear()
        End Sub

    End Class

    Public Class Window
        Public Property FreezePanes As Boolean
        Public Property ScrollRow As Integer = 1
    End Class

    Public Class Workbooks

        Private app As Application
        Friend books As New List(Of Workbook)

        Friend Sub New(ByVal parentApp As Application)
            app = parentApp
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Workbook
            Get
                Return books(index - 1)
            End Get
        End Property

        ' A new workbook has three empty sheets, as Excel's default.
        Public Function Add() As Workbook
            Dim book As New Workbook(app)
            For i As Integer = 1 To 3
                book.Sheets.list.Add(New Worksheet(book, "Sheet" & i))
            Next
            books.Add(book)
            Return book
        End Function

        Public Function Open(ByVal Filename As String) As Workbook
            Dim book As New Workbook(app)
            book.load(Filename)
            books.Add(book)
            Return book
        End Function

    End Class

    Public Class Workbook

        Friend Const NS As String = "urn:schemas-microsoft-com:office:spreadsheet"

        Friend app As Application
        Public ReadOnly Property Sheets As New Sheets
        Public Property FullName As String

        Friend Sub New(ByVal parentApp As Application)
            app = parentApp
        End Sub

        Public Sub SaveAs(ByVal Filename As String)
            FullName = Filename
            Save()
        End Sub

        Public Sub Save()
            Dim settings As New XmlWriterSettings
            settings.Indent = True
            settings.NewLineHandling = NewLineHandling.Entitize
            settings.CheckCharacters = False
            Using w As XmlWriter = XmlWriter.Create(FullName, settings)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", NS)
                w.WriteAttributeString("xmlns", "ss", Nothing, NS)
                For Each sheet As Worksheet In Sheets.list
                    w.WriteStartElement("", "Worksheet", NS)
                    w.WriteAttributeString("ss", "Name", NS, sheet.Name)
                    w.WriteStartElement("", "Table", NS)
                    For Each row As KeyValuePair(Of Integer, SortedDictionary(Of Integer, Cell)) In sheet.cellRows
                        w.WriteStartElement("", "Row", NS)
                        w.WriteAttributeString("ss", "Index", NS, row.Key.ToString())
                        For Each col As KeyValuePair(Of Integer, Cell) In row.Value
                            If col.Value.value = "" AndAlso col.Value.href = "" Then Continue For
                            w.WriteStartElement("", "Cell", NS)
                            w.WriteAttributeString("ss", "Index", NS, col.Key.ToString())
                            If col.Value.href <> "" Then w.WriteAttributeString("ss", "HRef", NS, col.Value.href)
                            w.WriteStartElement("", "Data", NS)
                            w.WriteAttributeString("ss", "Type", NS, "String")
                            w.WriteString(col.Value.value)
                            w.WriteEndElement()
                            w.WriteEndElement()
                        Next
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        End Sub

        ' Drops the workbook; what is not saved is lost.
        Public Sub Close()
            app.Workbooks.books.Remove(Me)
        End Sub

        ' Reads a file in the form Save writes. Rows and cells without ss:Index follow the one before.
        Friend Sub load(ByVal fileName As String)
            FullName = fileName
            Dim settings As New XmlReaderSettings
            settings.CheckCharacters = False
            Dim doc As XDocument
            Using r As XmlReader = XmlReader.Create(fileName, settings)
                doc = XDocument.Load(r)
            End Using
            Dim xns As XNamespace = NS
            For Each ws As XElement In doc.Root.Elements(xns + "Worksheet")
                Dim sheet As New Worksheet(Me, CStr(ws.Attribute(xns + "Name")))
                Dim rowIdx As Integer = 0
                For Each row As XElement In ws.Elements(xns + "Table").Elements(xns + "Row")
                    rowIdx = If(row.Attribute(xns + "Index") Is Nothing, rowIdx + 1, CInt(row.Attribute(xns + "Index").Value))
                    Dim colIdx As Integer = 0
                    For Each cellElem As XElement In row.Elements(xns + "Cell")
                        colIdx = If(cellElem.Attribute(xns + "Index") Is Nothing, colIdx + 1, CInt(cellElem.Attribute(xns + "Index").Value))
                        Dim c As Cell = sheet.cell_at(rowIdx, colIdx)
                        If cellElem.Element(xns + "Data") IsNot Nothing Then c.value = cellElem.Element(xns + "Data").Value
                        If cellElem.Attribute(xns + "HRef") IsNot Nothing Then c.href = cellElem.Attribute(xns + "HRef").Value
                    Next
                Next
                Sheets.list.Add(sheet)
            Next
        End Sub

    End Class

    Public Class Sheets

        Friend list As New List(Of Worksheet)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Worksheet
            Get
                Return list(index - 1)
            End Get
        End Property

    End Class

    Friend Class Cell
        Public value As String
        Public href As String
    End Class

    Public Class Worksheet

        Friend book As Workbook
        Friend cellRows As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Cell))
        Public Property Name As String
        Public ReadOnly Property Hyperlinks As New Hyperlinks

        Friend Sub New(ByVal parentBook As Workbook, ByVal sheetName As String)
            book = parentBook
            Name = sheetName
        End Sub

        ' Cells is the range of the whole sheet; Cells(row, column) is one cell.
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0)
            End Get
        End Property

        Public Function Rows(ByVal index As Object) As Range
            Return New Range(Me, 0, 0)
        End Function

        Public Function Columns(ByVal index As Object) As Range
            Return New Range(Me, 0, 0)
        End Function

        Public Sub Delete()
            book.Sheets.list.Remove(Me)
        End Sub

        Friend Function cell_at(ByVal row As Integer, ByVal col As Integer) As Cell
            If Not cellRows.ContainsKey(row) Then cellRows.Add(row, New SortedDictionary(Of Integer, Cell))
            If Not cellRows(row).ContainsKey(col) Then cellRows(row).Add(col, New Cell)
            Return cellRows(row)(col)
        End Function

    End Class

    ' One cell (row and column from 1), or with 0, 0 a whole sheet, row or column.
    Public Class Range

        Friend sheet As Worksheet
        Friend row As Integer
        Friend col As Integer

        Public ReadOnly Property Font As New Font
        Public Property VerticalAlignment As Object
        Public Property ColumnWidth As Object

        Friend Sub New(ByVal parentSheet As Worksheet, ByVal rowIdx As Integer, ByVal colIdx As Integer)
            sheet = parentSheet
            row = rowIdx
            col = colIdx
        End Sub

        Default Public ReadOnly Property Item(ByVal rowIdx As Integer, ByVal colIdx As Integer) As Range
            Get
                Return New Range(sheet, rowIdx, colIdx)
            End Get
        End Property

        ' An empty cell gives Nothing, as in Excel.
        Public Property Value As Object
            Get
                If sheet.cellRows.ContainsKey(row) AndAlso sheet.cellRows(row).ContainsKey(col) AndAlso sheet.cellRows(row)(col).value <> "" Then
                    Return sheet.cellRows(row)(col).value
                End If
                Return Nothing
            End Get
            Set(ByVal v As Object)
                sheet.cell_at(row, col).value = CStr(v)
            End Set
        End Property

        ' The text is kept as it is given (no formulas are worked out); a leading apostrophe, Excel's
        ' mark for text, is not part of the value.
        Public Property FormulaR1C1 As Object
            Get
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = If(TypeOf v Is String AndAlso CStr(v).StartsWith("'"), CStr(v).Substring(1), v)
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub [Select]()
            sheet.book.app.Selection = Me
        End Sub

        Public Sub AutoFit()
        End Sub

        Public Sub AutoFilter()
        End Sub

    End Class

    Public Class Font
        Public Property Name As String
        Public Property Size As Object
        Public Property Bold As Boolean
    End Class

    Public Class Hyperlinks
        Public Sub Add(ByVal Anchor As Range, ByVal Address As String)
            Anchor.sheet.cell_at(Anchor.row, Anchor.col).href = Address
        End Sub
    End Class

End Namespace
