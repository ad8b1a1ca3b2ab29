''' <summary>
''' Sends lines of separated values either to a text file or into an Excel workbook over late-bound
''' COM, depending on the mode stored in outputmode. OpenStream records the mode and opens the
''' target through OpenFile or OpenExcel; alternatively, SetStreamOutputmode supplies a writer that
''' is already open. OutputStreamLine then writes one line per call, and CloseStream closes the file
''' or releases the held COM references. The Excel path keeps the start cell in row and col and
''' advances row_offset after each line, so these calls must run in that order, for one output at a
''' time.
''' </summary>
Module OutputData
    Enum _CURSOR
        BASIC = -4143
        ARROW = 1
        WATCH = 2
        I = 3
    End Enum

    ''' <summary>
    ''' Holds the mode from OpenStream or SetStreamOutputmode; any value other than OUTPUT_MODE.CSV
    ''' is treated as Excel output.
    ''' </summary>
    Private outputmode As Integer

    Private sfd As SaveFileDialog
    Private fp As System.IO.StreamWriter
    ''' <summary>
    ''' Excel objects are held as Object and called late-bound. Each one is released through
    ''' ReleaseComObject before the reference is dropped.
    ''' </summary>
    Private app = Nothing
    Private books = Nothing
    Private book = Nothing
    Private sheets = Nothing
    Private sheet = Nothing
    Private cell = Nothing
    Private xlRange = Nothing
    Private col As Integer
    Private row As Integer

    ''' <summary>
    ''' Releases a COM object; an object that is not COM has nothing to release.
    ''' </summary>
    Private Sub ReleaseComObject(ByVal o As Object)
        If System.Runtime.InteropServices.Marshal.IsComObject(o) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
    End Sub

    ''' <summary>
    ''' Offset from the start row to the next line to write. max_column and max_row are the sheet's
    ''' grid limits, set by OpenExcel.
    ''' </summary>
    Private row_offset As Integer
    Private max_column As Integer
    Private max_row As Integer

    Public Function OpenFile() As Boolean
        Dim Is_ok As Boolean = False
        Dim nowText As String

        nowText = System.DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")

        sfd = New SaveFileDialog
        sfd.Filter = "CSV (*.csv)|*.csv|Text (*.txt)|*.txt"
        sfd.Title = My.Resources.Resources.Saveas
        ' Proposes a timestamp as the file name, so successive saves do not collide by default.
        sfd.FileName = nowText
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Overwrites any existing file, because append is False. If the dialog is cancelled,
            ' fp is left as it was and False is returned.
            fp = New System.IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
            Is_ok = True
        End If
        Return Is_ok
    End Function

    Public Function OpenExcel() As Boolean
        Dim Is_ok As Boolean = False
        Dim excelRunning As Boolean = True
        Dim xversion As Decimal

        Try    'Excelの認識
            ' GetObject with no path attaches to an Excel instance that is already running; if it
            ' fails, a new one has to be started.
            app = GetObject(, "Excel.Application") 'Excelは既に起動されているか？ 
        Catch ex As Exception        '起動されていない場合
            excelRunning = False            '変数をFalseに
        End Try

        Try  'Excel認識
            If excelRunning = False Then            '起動されていない場合
                app = CreateObject("Excel.Application") 'Excelを新規で立ち上げる
                app.Visible = True 'Excelアプリケーションは表示

                books = app.Workbooks
                books.Add()
                ReleaseComObject(books)
                books = Nothing
                book = app.ActiveWorkbook
            Else                        '起動されている場合
                app.Visible = True 'Excelアプリケーションは表示
                If app.ActiveWorkbook Is Nothing Then         '既存ブックが設定されていない

                    books = app.Workbooks
                    books.Add()
                    ReleaseComObject(books)
                    books = Nothing
                    book = app.ActiveWorkbook

                Else        '既存ブックがすでに設定されている
                    book = app.ActiveWorkbook
                    ' In EXCEL_new mode a new sheet is added. Excel makes it the active sheet,
                    ' which the ActiveSheet lookup below then picks up.
                    If outputmode = OUTPUT_MODE.EXCEL_new Then
                        sheets = book.Worksheets    'シートを追加する
                        sheet = sheets.Add()
                        ReleaseComObject(sheet)
                        sheet = Nothing
                        ReleaseComObject(sheets)
                        sheets = Nothing
                    End If
                End If
            End If
            Is_ok = True
            sheet = book.ActiveSheet    '新しいシートをアクティブにする
            ' Output starts at whatever cell is selected, so the user can choose where the data
            ' lands before starting.
            cell = app.ActiveCell
            row = cell.Row
            col = cell.Column
            ReleaseComObject(cell)
            cell = Nothing
            row_offset = 0

            xlRange = sheet.Cells(row, col)
            xlRange.Activate()
            ReleaseComObject(xlRange)
            xlRange = Nothing

            app.ActiveWindow.ScrollRow = row
            ' The version string is parsed as a decimal. Below 12, or in compatibility mode, the
            ' older 256 x 65536 grid applies; otherwise the limit is 16384 x 1048576.
            xversion = CDec(app.Version.ToString)
            If xversion < 12 Then     'Excel 2003 以前
                max_column = 256
                max_row = 65536
            Else
                If app.ActiveWorkbook.Excel8CompatibilityMode = True Then
                    max_column = 256
                    max_row = 65536
                Else
                    max_column = 16384
                    max_row = 1048576
                End If
            End If
            Debug.Print("MaxColumn=" + max_column.ToString("D") + ", MaxRow=" + max_row.ToString("D"))
        Catch ex As Exception   'Excel非検出の場合
            MsgBox(My.Resources.Resources.ErrExcel, MsgBoxStyle.MsgBoxSetForeground)
            MsgBox(My.Resources.Resources.AbortMeas, MsgBoxStyle.MsgBoxSetForeground)
            Is_ok = False
        End Try
        Return Is_ok
    End Function

    Public Function OutputExcel(ByVal outputdata As String) As Boolean
        Dim Is_ok As Boolean = False
        Dim i As Integer
        Dim c As Integer

        Try
            ' Each value goes one column further to the right. Values past max_column all land in
            ' the last column, each one overwriting the previous.
            Dim values() As String = outputdata.Split(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
            For i = 0 To values.Length - 1
                c = col + i
                If c > max_column Then c = max_column
                While True
                    Try
                        xlRange = sheet.Cells(row + row_offset, c)
                        xlRange.Value = values(i)
                        ReleaseComObject(xlRange)  'EXCELオブジェクト解放
                        xlRange = Nothing
                    Catch ex As System.Runtime.InteropServices.COMException
                        ' On this one error code the write is retried immediately and without
                        ' limit. Any other COMException goes to the handler below, which reports
                        ' it and returns False.
                        If ex.ErrorCode = Convert.ToInt32("800AC472", 16) Then
                            If Not IsNothing(xlRange) Then
                                ReleaseComObject(xlRange)
                                xlRange = Nothing
                            End If
                            Continue While
                        End If
                        Throw
                    End Try
                    Exit While
                End While
            Next

            While True
                Try
                    ' Once the write position passes half of the visible rows, the window scrolls
                    ' down one row per line to keep the newest data in view. Any other COM error
                    ' here is ignored and does not fail the line.
                    If row_offset > (app.ActiveWindow.VisibleRange.Rows.Count / 2) Then  'Targetに移動
                        app.ActiveWindow.SmallScroll(Down:=1)
                    End If
                Catch ex As System.Runtime.InteropServices.COMException
                    If ex.ErrorCode = Convert.ToInt32("800AC472", 16) Then
                        Continue While
                    End If
                End Try
                Exit While
            End While

            ' Output stops at the sheet's last row. With row 5 and max_row 65536, the line written
            ' at offset 65531 returns False, and row_offset no longer advances.
            If row + row_offset < max_row Then
                row_offset = row_offset + 1
                Is_ok = True
            Else
                Is_ok = False
            End If

        Catch ex As Exception
            MsgBox(My.Resources.Resources.ErrExcel)
            Is_ok = False
        End Try
        Return Is_ok
    End Function

    Public Function OpenStream(ByVal mode As Integer) As Boolean
        Dim Is_ok As Boolean = False

        outputmode = mode
        If outputmode = OUTPUT_MODE.CSV Then
            Is_ok = OpenFile()
        Else
            Is_ok = OpenExcel()
        End If
        Return Is_ok
    End Function

    Public Sub SetStreamOutputmode(ByVal stream_fp As System.IO.StreamWriter, ByVal mode As Integer)
        fp = stream_fp
        ' Lets a caller reuse a writer it opened itself. In CSV mode this must be done before
        ' OutputStreamLine, which writes through fp.
        outputmode = mode
    End Sub

    Public Function OutputStreamLine(ByVal outdata As String) As Boolean
        Dim ret As Boolean = False

        If outputmode = OUTPUT_MODE.CSV Then
            Try
                fp.Write(outdata)
                ' Each line ends with CR LF, whatever the writer's NewLine setting is.
                fp.Write(vbCrLf)
                ret = True
            Catch ex As Exception
                ret = False
            End Try
        Else
            ret = OutputExcel(outdata)
        End If
        Return ret
    End Function

    Public Sub CloseStream()
        ' In CSV mode only fp is closed. In Excel mode the COM references are released from the
        ' smallest object up to the application, without quitting, so Excel and the workbook stay
        ' open for the user.
        If outputmode = OUTPUT_MODE.CSV Then
            fp.Close()
        Else
            If xlRange IsNot Nothing Then
                ReleaseComObject(xlRange)
                xlRange = Nothing
            End If
            If cell IsNot Nothing Then
                ReleaseComObject(cell)
                cell = Nothing
            End If
            If sheets IsNot Nothing Then
                ReleaseComObject(sheets)
                sheets = Nothing
            End If
            If sheet IsNot Nothing Then
                ReleaseComObject(sheet)
                sheet = Nothing
            End If
            If book IsNot Nothing Then
                ReleaseComObject(book)
                book = Nothing
            End If
            If books IsNot Nothing Then
                ReleaseComObject(books)
                books = Nothing
            End If
            If app IsNot Nothing Then
                ReleaseComObject(app)
                app = Nothing
            End If
        End If
    End Sub
End Module
