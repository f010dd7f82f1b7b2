' Stand-in for the Excel host program, reached through CreateObject("excel.Application"): only the members
' the program calls late-bound. Cells are kept in memory; saving writes them to the path as plain text,
' one line a row, cells separated by tabs, the sheets one after another.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices

Namespace ExcelStandIn

    ''' <summary>
    ''' Holds the sheets in memory and writes them to disk only through SaveAs or Close(True); Quit
    ''' does nothing here, whereas Excel's Quit ends the host process.
    ''' </summary>
    <ProgId("excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly sheetList As New Sheets
        Private savePath As String

        Public ReadOnly Property Sheets As Sheets
            Get
                Return sheetList
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return sheetList
            End Get
        End Property

        Public Sub SaveAs(filename As String)
            savePath = filename
            Dim lines As New List(Of String)
            For Each s In sheetList.List
                lines.AddRange(s.Lines())
            Next
            File.WriteAllLines(filename, lines)
        End Sub

        Public Sub Close(Optional SaveChanges As Object = False)
            If CBool(SaveChanges) AndAlso savePath IsNot Nothing Then SaveAs(savePath)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly List As New List(Of Worksheet) From {New Worksheet With {.Name = "Sheet1"}}

        ' Sheets are numbered from 1.
        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return List(index - 1)
            End Get
        End Property

        ' The new sheet goes first.
        Public Function Add() As Worksheet
            Dim s As New Worksheet With {.Name = "Sheet" & (List.Count + 1)}
            List.Insert(0, s)
            Return s
        End Function
    End Class

    Public Class Worksheet
        Public Property Name As String = ""
        Private ReadOnly cellValues As New Dictionary(Of Long, Object)
        Private maxRow, maxCol As Integer

        ' Rows and columns are numbered from 1.
        Public Property Cells(row As Integer, column As Integer) As Object
            Get
                ' Excel's Cells returns a Range object; this returns the stored value itself, or
                ' Nothing for an empty cell.
                Dim v As Object = Nothing
                cellValues.TryGetValue(CLng(row) << 20 Or column, v)
                Return v
            End Get
            Set(value As Object)
                cellValues(CLng(row) << 20 Or column) = value
                maxRow = Math.Max(maxRow, row)
                maxCol = Math.Max(maxCol, column)
            End Set
        End Property

        Friend Function Lines() As List(Of String)
            Dim l As New List(Of String)
            For r = 1 To maxRow
                Dim parts(maxCol - 1) As String
                For c = 1 To maxCol
                    parts(c - 1) = Convert.ToString(Cells(r, c))
                Next
                l.Add(String.Join(vbTab, parts))
            Next
            Return l
        End Function
    End Class

End Namespace
