' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): Excel is a host program that this
' machine lacks. It holds the members that the report exports call. A workbook keeps the cells set
' on its sheet, and SaveAs writes them to the named file as tab-separated text, each cell shown
' through its NumberFormat as Excel shows it.
Imports System.Text.RegularExpressions

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    Public Class Application
        Public Property Visible As Boolean
        ' With nothing on screen there is no prompt to silence.
        Public Property DisplayAlerts As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        ' Nothing runs outside this process, so there is nothing to end.
        Public Sub Quit()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        ''' <summary>Writes the first sheet's cells, a line per row and a tab between columns.</summary>
        Public Sub SaveAs(ByVal Filename As Object, Optional ByVal FileFormat As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing, Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange)
            Dim Hoja As Worksheet = Worksheets(1)
            Dim Texto As New System.Text.StringBuilder
            For Fila As Integer = 1 To Hoja.Filas
                Dim Linea(Hoja.Columnas - 1) As String
                For Columna As Integer = 1 To Hoja.Columnas
                    Dim Celda As Celda = Nothing
                    If Hoja.Celdas.TryGetValue(New Drawing.Point(Columna, Fila), Celda) Then Linea(Columna - 1) = Celda.Texto
                Next
                Texto.Append(String.Join(vbTab, Linea)).Append(vbCrLf)
            Next
            System.IO.File.WriteAllText(CStr(Filename), Texto.ToString)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Hojas As New List(Of Worksheet) From {New Worksheet}

        ''' <summary>Index counts from 1, as in Excel.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Return Hojas(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        ' Cells by column (X) and row (Y), both counted from 1.
        Friend ReadOnly Celdas As New Dictionary(Of Drawing.Point, Celda)
        Friend Filas, Columnas As Integer

        Public Property Visible As XlSheetVisibility = XlSheetVisibility.xlSheetVisible

        Public Sub Activate()
        End Sub

        ''' <summary>An address such as "B1" or "A7:M7".</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object) As Range
            Get
                Dim Esquinas As MatchCollection = Regex.Matches(CStr(Cell1).ToUpperInvariant, "([A-Z]+)([0-9]+)")
                Dim Desde As Drawing.Point = Esquina(Esquinas(0))
                Return New Range(Me, Desde, If(Esquinas.Count > 1, Esquina(Esquinas(1)), Desde))
            End Get
        End Property

        ''' <summary>All the sheet: only its Font and its columns' AutoFit are used.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, New Drawing.Point(1, 1), New Drawing.Point(0, 0))
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Cells
            End Get
        End Property

        Private Shared Function Esquina(ByVal Direccion As Match) As Drawing.Point
            Dim Columna As Integer = 0
            For Each Letra As Char In Direccion.Groups(1).Value
                Columna = Columna * 26 + AscW(Letra) - AscW("A"c) + 1
            Next
            Return New Drawing.Point(Columna, CInt(Direccion.Groups(2).Value))
        End Function

        Friend Function Casilla(ByVal Columna As Integer, ByVal Fila As Integer) As Celda
            Dim Punto As New Drawing.Point(Columna, Fila)
            If Not Celdas.ContainsKey(Punto) Then
                Celdas(Punto) = New Celda
                Filas = Math.Max(Filas, Fila)
                Columnas = Math.Max(Columnas, Columna)
            End If
            Return Celdas(Punto)
        End Function
    End Class

    Friend Class Celda
        Public Valor As Object
        Public Formato As Object

        ' A number with a format such as "0000" is shown through it; "@" (text) shows the value as set.
        Public ReadOnly Property Texto As String
            Get
                Dim Mascara As String = If(Formato Is Nothing, "", CStr(Formato))
                If Mascara <> "" AndAlso Mascara <> "@" AndAlso IsNumeric(Valor) Then Return Format(CDbl(Valor), Mascara)
                Return If(Valor Is Nothing, "", CStr(Valor))
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly Hoja As Worksheet
        Private ReadOnly Desde, Hasta As Drawing.Point

        Friend Sub New(ByVal Hoja As Worksheet, ByVal Desde As Drawing.Point, ByVal Hasta As Drawing.Point)
            Me.Hoja = Hoja
            Me.Desde = Desde
            Me.Hasta = Hasta
        End Sub

        ' Fonts don't reach a text file: they are kept here and go no further.
        Public ReadOnly Property Font As New Font

        ''' <summary>Sets every cell of the range.</summary>
        Public WriteOnly Property Value As Object
            Set(ByVal Dato As Object)
                For Each Celda As Celda In Cuadro()
                    Celda.Valor = Dato
                Next
            End Set
        End Property

        Public WriteOnly Property NumberFormat As Object
            Set(ByVal Dato As Object)
                For Each Celda As Celda In Cuadro()
                    Celda.Formato = Dato
                Next
            End Set
        End Property

        ' Column widths don't reach a text file.
        Public Function AutoFit() As Object
            Return True
        End Function

        Private Iterator Function Cuadro() As IEnumerable(Of Celda)
            For Fila As Integer = Desde.Y To Hasta.Y
                For Columna As Integer = Desde.X To Hasta.X
                    Yield Hoja.Casilla(Columna, Fila)
                Next
            Next
        End Function
    End Class

    Public Class Font
        Public Property Name As Object
        Public Property Size As Object
        Public Property Bold As Object
    End Class

End Namespace
