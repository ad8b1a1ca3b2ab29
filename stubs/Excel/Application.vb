' Stand-in for Microsoft Excel written for this program: the members that src/OutputData.vb reaches
' late-bound from Excel.Application. It keeps the cells in memory and, while Visible, shows the active
' sheet in a plain window that follows each write (the program never saves the book).

''' <summary>The application object. Mono's CreateObject("Excel.Application") finds it by its ProgId.</summary>
<ComVisible(True), ProgId("Excel.Application"), ClassInterface(ClassInterfaceType.AutoDispatch)>
Public Class Application
    Private Shared lastCreated As Application
    Private view As SheetView
    Friend Book As Workbook

    Public Sub New()
        Workbooks = New Workbooks(Me)
        ActiveWindow = New Window(Me)
        lastCreated = Me
    End Sub

    ''' <summary>For tests: the application object created last, to read back what was written.</summary>
    Public Shared ReadOnly Property Last As Application
        Get
            Return lastCreated
        End Get
    End Property

    Public ReadOnly Property Workbooks As Workbooks
    Public ReadOnly Property ActiveWindow As Window
    Public ReadOnly Property Version As String = "16.0"

    Public ReadOnly Property ActiveWorkbook As Workbook
        Get
            Return Book
        End Get
    End Property

    Public ReadOnly Property ActiveSheet As Worksheet
        Get
            Return Book?.ActiveSheet
        End Get
    End Property

    Public ReadOnly Property ActiveCell As Range
        Get
            Dim sheet = ActiveSheet
            Return If(sheet Is Nothing, Nothing, sheet.Cells(sheet.ActiveRow, sheet.ActiveColumn))
        End Get
    End Property

    Public Property Visible As Boolean
        Get
            Return view IsNot Nothing AndAlso Not view.IsDisposed AndAlso view.Visible
        End Get
        Set(value As Boolean)
            If value Then
                If view Is Nothing OrElse view.IsDisposed Then view = New SheetView(Me)
                view.Show()
                view.Refresh()
            ElseIf view IsNot Nothing AndAlso Not view.IsDisposed Then
                view.Hide()
            End If
        End Set
    End Property

    ''' <summary>Rows the window shows; without a window, as many as a new window would show.</summary>
    Friend ReadOnly Property VisibleRows As Integer
        Get
            Return SheetView.RowsFitting(If(view Is Nothing OrElse view.IsDisposed, SheetView.StartSize.Height, view.ClientSize.Height))
        End Get
    End Property

    ''' <summary>Repaints the window now when it shows the given sheet.</summary>
    Friend Sub Changed(sheet As Worksheet)
        If Visible AndAlso sheet Is ActiveSheet Then view.Refresh()
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly app As Application
    Private ReadOnly books As New List(Of Workbook)

    Friend Sub New(app As Application)
        Me.app = app
    End Sub

    ''' <summary>Makes a new book with one sheet and activates it.</summary>
    Public Function Add() As Workbook
        Dim book As New Workbook(app, "Book" & (books.Count + 1))
        books.Add(book)
        app.Book = book
        app.Changed(book.ActiveSheet)
        Return book
    End Function
End Class

Public Class Workbook
    Friend ReadOnly App As Application
    Friend ReadOnly Name As String
    Friend Sheet As Worksheet

    Friend Sub New(app As Application, name As String)
        Me.App = app
        Me.Name = name
        Worksheets = New Worksheets(Me)
        Worksheets.Add()
    End Sub

    Public ReadOnly Property Worksheets As Worksheets

    Public ReadOnly Property ActiveSheet As Worksheet
        Get
            Return Sheet
        End Get
    End Property

    ''' <summary>A new book is in the current file format, not the Excel 97-2003 one.</summary>
    Public ReadOnly Property Excel8CompatibilityMode As Boolean = False
End Class

Public Class Worksheets
    Private ReadOnly book As Workbook
    Private ReadOnly sheets As New List(Of Worksheet)

    Friend Sub New(book As Workbook)
        Me.book = book
    End Sub

    ''' <summary>Adds a sheet before the active one, as Excel does, and activates it.</summary>
    Public Function Add() As Worksheet
        Dim sheet As New Worksheet(book, "Sheet" & (sheets.Count + 1))
        sheets.Insert(If(book.Sheet Is Nothing, 0, sheets.IndexOf(book.Sheet)), sheet)
        book.Sheet = sheet
        book.App.Changed(sheet)
        Return sheet
    End Function
End Class

Public Class Worksheet
    Friend Const MaxRow As Integer = 1048576, MaxColumn As Integer = 16384
    Friend ReadOnly Book As Workbook
    Friend ReadOnly Name As String
    ''' <summary>Cell values keyed by (column, row).</summary>
    Friend ReadOnly Values As New Dictionary(Of Point, Object)
    Friend ActiveRow As Integer = 1, ActiveColumn As Integer = 1, ScrollRow As Integer = 1

    Friend Sub New(book As Workbook, name As String)
        Me.Book = book
        Me.Name = name
    End Sub

    ''' <summary>The cell at a 1-based row and column.</summary>
    Public ReadOnly Property Cells(row As Integer, column As Integer) As Range
        Get
            If row < 1 OrElse column < 1 OrElse row > MaxRow OrElse column > MaxColumn Then
                Throw New COMException("Application-defined or object-defined error.", &H800A03EC)
            End If
            Return New Range(Me, row, column, 1)
        End Get
    End Property
End Class

Public Class Range
    Private ReadOnly sheet As Worksheet

    Friend Sub New(sheet As Worksheet, row As Integer, column As Integer, rowCount As Integer)
        Me.sheet = sheet
        Me.Row = row
        Me.Column = column
        Rows = New Rows(rowCount)
    End Sub

    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Column As Integer
    Public ReadOnly Property Rows As Rows

    ''' <summary>The value of the range's first cell; Nothing when the cell is empty.</summary>
    Public Property Value As Object
        Get
            Dim v As Object = Nothing
            sheet.Values.TryGetValue(New Point(Column, Row), v)
            Return v
        End Get
        Set(value As Object)
            If value Is Nothing Then sheet.Values.Remove(New Point(Column, Row)) Else sheet.Values(New Point(Column, Row)) = value
            sheet.Book.App.Changed(sheet)
        End Set
    End Property

    Public Sub Activate()
        sheet.ActiveRow = Row
        sheet.ActiveColumn = Column
        sheet.Book.App.Changed(sheet)
    End Sub
End Class

Public Class Rows
    Friend Sub New(count As Integer)
        Me.Count = count
    End Sub

    Public ReadOnly Property Count As Integer
End Class

''' <summary>The window of the active sheet.</summary>
Public Class Window
    Private ReadOnly app As Application

    Friend Sub New(app As Application)
        Me.app = app
    End Sub

    ''' <summary>The row at the top of the window.</summary>
    Public Property ScrollRow As Integer
        Get
            Return app.ActiveSheet.ScrollRow
        End Get
        Set(value As Integer)
            Dim sheet = app.ActiveSheet
            sheet.ScrollRow = Math.Min(Math.Max(value, 1), Worksheet.MaxRow)
            app.Changed(sheet)
        End Set
    End Property

    Public ReadOnly Property VisibleRange As Range
        Get
            Return New Range(app.ActiveSheet, app.ActiveSheet.ScrollRow, 1, app.VisibleRows)
        End Get
    End Property

    Public Sub SmallScroll(Optional Down As Integer = 0)
        ScrollRow += Down
    End Sub
End Class
