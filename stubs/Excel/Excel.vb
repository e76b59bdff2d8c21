' Stand-in for Excel's interop (Microsoft.Office.Interop.Excel): no Excel runs; a workbook is kept
' in memory and SaveAs writes it as a real .xlsx file through ClosedXML.
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public MustInherit Class _Application
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Here Quit only drops the workbooks; with Excel's interop it shuts down the Excel
        ''' instance.
        ''' </summary>
        Public Sub Quit()
            Workbooks.Items.Clear()
        End Sub
    End Class

    Public MustInherit Class Application
        Inherits _Application
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)

        Public Function Add() As Workbook
            Dim book As New Workbook
            Items.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly book As New XLWorkbook

        ''' <summary>
        ''' A new workbook always has one sheet, Sheet1, whereas in Excel the count follows its
        ''' settings.
        ''' </summary>
        Public Sub New()
            book.AddWorksheet("Sheet1")
        End Sub

        ''' <summary>
        ''' Sheets are looked up by name only; Excel's Worksheets also takes a 1-based index.
        ''' </summary>
        Public ReadOnly Property Worksheets(ByVal name As String) As Worksheet
            Get
                Return New Worksheet(book.Worksheet(name))
            End Get
        End Property

        Public Sub SaveAs(ByVal filename As String)
            book.SaveAs(filename.Replace("\", "/"))
        End Sub

        Public Sub Close()
            book.Dispose()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly sheet As IXLWorksheet

        Friend Sub New(ByVal sheet As IXLWorksheet)
            Me.sheet = sheet
        End Sub

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Return New Range(sheet.Cell(row, column))
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly cell As IXLCell

        Friend Sub New(ByVal cell As IXLCell)
            Me.cell = cell
        End Sub

        Public Property Value As Object
            Get
                Return cell.Value
            End Get
            Set(ByVal value As Object)
                cell.Value = value
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(cell)
            End Get
        End Property
    End Class

    Public Class Font
        Private ReadOnly cell As IXLCell

        Friend Sub New(ByVal cell As IXLCell)
            Me.cell = cell
        End Sub

        ' Excel's colour number holds red in the low byte, then green, then blue, as RGB() gives it.
        Public WriteOnly Property Color As Object
            Set(ByVal value As Object)
                Dim bgr As Integer = CInt(value)
                cell.Style.Font.FontColor = XLColor.FromArgb(bgr And &HFF, (bgr >> 8) And &HFF, (bgr >> 16) And &HFF)
            End Set
        End Property
    End Class
End Namespace
