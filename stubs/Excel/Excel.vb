' Stand-in for Excel's automation objects (Microsoft.Office.Interop.Excel). Excel is a host
' program and there is no COM here: CreateObject("Excel.Application") makes this Application by
' its ProgId. Workbooks are read, not edited, through ExcelDataReader (.xls and .xlsx).
Imports System.IO
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()

        Public Sub Quit()
            Workbooks.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)

        Public Function Open(ByVal Filename As String) As Workbook
            Dim libro As New Workbook()
            Using archivo As Stream = File.Open(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using lector As IExcelDataReader = ExcelReaderFactory.CreateReader(archivo)
                    Do
                        Dim hoja As New Worksheet(lector.Name)
                        While lector.Read()
                            Dim fila(lector.FieldCount - 1) As Object
                            For c As Integer = 0 To lector.FieldCount - 1
                                fila(c) = lector.GetValue(c)
                            Next
                            hoja.Filas.Add(fila)
                        End While
                        libro.Worksheets.Add(hoja)
                    Loop While lector.NextResult()
                End Using
            End Using
            Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets()

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            Worksheets.Clear()
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)

        ''' <summary>A sheet by its name.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As Worksheet
            Get
                ' A name that matches no sheet gives Nothing here, while Excel raises an error.
                Return Find(Function(h) h.Name = Name)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly Property Name As String
        Friend ReadOnly Filas As New List(Of Object())

        Friend Sub New(ByVal nombre As String)
            Name = nombre
        End Sub

        ''' <summary>From A1 to the last row and the widest column that hold data.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' This range always starts at A1, while Excel's UsedRange starts at the first cell
                ' in use.
                Return New Range(Me, 1, 1, Filas.Count, If(Filas.Count = 0, 0, Filas.Max(Function(f) f.Length)))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                ' Excel's Cells covers every cell of the sheet; here it is the used range, so its
                ' Count and Rows.Count cover only the filled area.
                Return UsedRange
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly Hoja As Worksheet
        Private ReadOnly Fila As Integer
        Private ReadOnly Columna As Integer
        Private ReadOnly CantidadFilas As Integer
        Private ReadOnly CantidadColumnas As Integer
        Private ReadOnly Cuenta As Integer

        Friend Sub New(ByVal hoja As Worksheet, ByVal fila As Integer, ByVal columna As Integer, ByVal filas As Integer, ByVal columnas As Integer, Optional ByVal cuenta As Integer = -1)
            Me.Hoja = hoja
            Me.Fila = fila
            Me.Columna = columna
            CantidadFilas = filas
            CantidadColumnas = columnas
            Me.Cuenta = If(cuenta < 0, filas * columnas, cuenta)
        End Sub

        ''' <summary>The cell at RowIndex, ColumnIndex (from 1) counted from this range's first cell.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(Hoja, Fila + RowIndex - 1, Columna + ColumnIndex - 1, 1, 1)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Hoja, Fila, Columna, CantidadFilas, CantidadColumnas, CantidadFilas)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Hoja, Fila, Columna, CantidadFilas, CantidadColumnas, CantidadColumnas)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Cuenta
            End Get
        End Property

        ''' <summary>The value of the first cell; Nothing for an empty one.</summary>
        Public ReadOnly Property Value As Object
            Get
                ' On a range of several cells, Excel's Value gives a two-dimensional array; here
                ' it is always the first cell's value.
                If Fila > Hoja.Filas.Count Then Return Nothing
                Dim valores As Object() = Hoja.Filas(Fila - 1)
                If Columna > valores.Length Then Return Nothing
                Return valores(Columna - 1)
            End Get
        End Property
    End Class

End Namespace
