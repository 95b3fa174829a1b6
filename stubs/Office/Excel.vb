' Stands in for Excel's object model (Microsoft.Office.Interop.Excel) as the add-in reaches it, early- and
' late-bound: application, workbooks, worksheets, cells (value, displayed text, fill), sheet protection and the
' workbook's custom document properties. Any change raises Application.Changed so the host can redraw.
Imports System.Drawing
Imports System.Globalization

Namespace Microsoft.Office.Interop.Excel

    Public Enum Constants
        xlNone = -4142
        xlSolid = 1
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As Workbooks
        Friend mActiveWorkbook As Workbook

        ' Raised on any change of a workbook, sheet, cell or property.
        Public Event Changed As EventHandler

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return mActiveWorkbook
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                If mActiveWorkbook Is Nothing Then Return Nothing
                Return mActiveWorkbook.ActiveSheet
            End Get
        End Property

        Private ReadOnly Property ActiveWorksheet As Worksheet
            Get
                Dim sheet = TryCast(ActiveSheet, Worksheet)
                If sheet Is Nothing Then Throw New InvalidOperationException("There is no active worksheet.")
                Return sheet
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Dim sheet = ActiveWorksheet
                Return New Range(sheet, sheet.ActiveRow, sheet.ActiveColumn)
            End Get
        End Property

        ' All cells of the active sheet: Cells(r, c) is the cell.
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(ActiveWorksheet, 1, 1, RangeKind.Sheet)
            End Get
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly mApp As Application
        Private ReadOnly mList As New List(Of Workbook)

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        ' A new workbook with one sheet "Sheet1"; it becomes the active workbook.
        Public Function Add(Optional name As String = Nothing) As Workbook
            ' The argument becomes the new workbook's name here, unlike Excel, whose Workbooks.Add
            ' takes a template file or a sheet type.
            If String.IsNullOrEmpty(name) Then name = "Book" & (mList.Count + 1)
            Dim wb As New Workbook(mApp, name)
            mList.Add(wb)
            wb.Activate()
            Return wb
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Workbook
            Get
                Return mList(index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly mApp As Application
        Private mName As String
        Private ReadOnly mProperties As DocumentProperties

        Public ReadOnly Property Worksheets As Sheets
        Friend mActiveSheet As Worksheet

        Friend Sub New(app As Application, name As String)
            mApp = app
            mName = name
            mProperties = New DocumentProperties(app)
            Worksheets = New Sheets()
            mActiveSheet = New Worksheet(Me, "Sheet1")
            Worksheets.mList.Add(mActiveSheet)
        End Sub

        Friend ReadOnly Property App As Application
            Get
                Return mApp
            End Get
        End Property

        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                ' Name can be set here, while in Excel a workbook's Name is read-only.
                mName = value
                mApp.OnChanged()
            End Set
        End Property

        Public Sub Activate()
            mApp.mActiveWorkbook = Me
            mApp.OnChanged()
        End Sub

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return mActiveSheet
            End Get
        End Property

        Public ReadOnly Property CustomDocumentProperties As Object
            Get
                Return mProperties
            End Get
        End Property
    End Class

    Public Class Sheets
        Implements IEnumerable

        Friend ReadOnly mList As New List(Of Worksheet)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return mList(index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ' One cell's contents and fill.
    Friend Class CellData
        Public Value As Object
        Public HasFill As Boolean
        Public FillOle As Integer
    End Class

    Public Class Worksheet
        Private ReadOnly mBook As Workbook
        Private mName As String
        Private ReadOnly mCells As New Dictionary(Of Long, CellData)
        Private mProtected As Boolean
        Private mProtectContents As Boolean
        Private mPassword As String = ""

        Friend ActiveRow As Integer = 1
        Friend ActiveColumn As Integer = 1

        Friend Sub New(book As Workbook, name As String)
            mBook = book
            mName = name
        End Sub

        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                ' Any text is taken here, while Excel rejects a sheet name that is blank, already
                ' used in the book or over 31 characters.
                mName = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            mBook.App.OnChanged()
        End Sub

        ' Get: the cell's Range. Set: the cell's value (so late-bound sheet.Cells(r, c) = v works).
        Public Property Cells(row As Integer, col As Integer) As Object
            Get
                Return New Range(Me, row, col)
            End Get
            Set(value As Object)
                Dim r = New Range(Me, row, col)
                r.Value = value
            End Set
        End Property

        ' A whole row: Rows(i).Cells(j) is the cell.
        Public ReadOnly Property Rows(row As Integer) As Range
            Get
                Return New Range(Me, row, 1, RangeKind.Row)
            End Get
        End Property

        Public Sub Protect(Optional Password As Object = Nothing, Optional DrawingObjects As Object = Nothing,
                           Optional Contents As Object = Nothing, Optional Scenarios As Object = Nothing)
            mPassword = If(Password Is Nothing, "", CStr(Password))
            mProtectContents = If(Contents Is Nothing, True, CBool(Contents))
            mProtected = True
            Changed()
        End Sub

        Public Sub Unprotect(Optional Password As Object = Nothing)
            If Not mProtected Then Return
            Dim given As String = If(Password Is Nothing, "", CStr(Password))
            If given <> mPassword Then
                Throw New System.Runtime.InteropServices.COMException("The password you supplied is not correct. Verify that the CAPS LOCK key is off and be sure to use the correct capitalization.")
            End If
            mProtected = False
            mProtectContents = False
            Changed()
        End Sub

        Public ReadOnly Property ProtectContents As Boolean
            Get
                Return mProtected AndAlso mProtectContents
            End Get
        End Property

        Private Shared Function Key(row As Integer, col As Integer) As Long
            Return CLng(row) * 100000L + col
        End Function

        Friend Function GetCell(row As Integer, col As Integer) As CellData
            Dim cell As CellData = Nothing
            mCells.TryGetValue(Key(row, col), cell)
            Return cell
        End Function

        Friend Function GetOrAddCell(row As Integer, col As Integer) As CellData
            Dim cell = GetCell(row, col)
            If cell Is Nothing Then
                cell = New CellData()
                mCells(Key(row, col)) = cell
            End If
            Return cell
        End Function

        Friend Sub CheckWritable()
            ' Every cell counts as locked here, while in Excel a protected sheet still lets cells
            ' whose Locked is False be changed.
            If ProtectContents Then
                Throw New System.Runtime.InteropServices.COMException("The cell or chart you're trying to change is on a protected sheet. To make a change, unprotect the sheet.")
            End If
        End Sub
    End Class

    Friend Enum RangeKind
        Cell
        Row
        Sheet
    End Enum

    ' A cell, a row (Rows(i)) or all the cells of a sheet (Application.Cells).
    Public Class Range
        Private ReadOnly mSheet As Worksheet
        Private ReadOnly mKind As RangeKind
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, col As Integer, Optional kind As RangeKind = RangeKind.Cell)
            ' Only the lower bounds are checked here, while Excel also rejects a row above
            ' 1,048,576 or a column above 16,384.
            If row < 1 OrElse col < 1 Then Throw New System.Runtime.InteropServices.COMException("Exception from HRESULT: 0x800A03EC")
            mSheet = sheet
            Me.Row = row
            Column = col
            mKind = kind
        End Sub

        ' The cell at (row, col) counted from this range's top-left cell.
        Default Public ReadOnly Property Item(row As Integer, col As Integer) As Range
            Get
                Return New Range(mSheet, Me.Row + row - 1, Column + col - 1)
            End Get
        End Property

        ' For a row: its j-th cell.
        Public ReadOnly Property Cells(index As Integer) As Range
            Get
                ' The index always moves along the row here, whatever the kind, while Excel counts
                ' through the range row by row across its width, so a single cell's Cells(2) is
                ' the cell below it.
                Return New Range(mSheet, Row, Column + index - 1)
            End Get
        End Property

        Public Property Value As Object
            Get
                ' Only the top-left cell is read here, whatever the kind, while Excel gives a
                ' two-dimensional array for a range of more than one cell.
                Dim cell = mSheet.GetCell(Row, Column)
                If cell Is Nothing Then Return Nothing
                Return cell.Value
            End Get
            Set(value As Object)
                mSheet.CheckWritable()
                If TypeOf value Is Range Then value = DirectCast(value, Range).Value
                If TypeOf value Is String AndAlso CStr(value) = "" Then value = Nothing
                ' Only the top-left cell is written here, while Excel puts the value into every
                ' cell of the range.
                mSheet.GetOrAddCell(Row, Column).Value = value
                mSheet.Changed()
            End Set
        End Property

        ' The value as Excel's General format shows it.
        Public ReadOnly Property Text As String
            Get
                ' General format is always used here, while in Excel, Text follows the cell's
                ' number format and column width and shows #### when the value does not fit.
                Return FormatGeneral(Value)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(mSheet, Row, Column)
            End Get
        End Property

        ' Makes this cell the sheet's active cell.
        Public Sub Activate()
            ' The cell becomes active here even when its sheet is not the active one, a case where
            ' Excel's Range.Activate raises an error.
            mSheet.ActiveRow = Row
            mSheet.ActiveColumn = Column
            mSheet.Changed()
        End Sub

        Friend Shared Function FormatGeneral(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Select Case True
                Case TypeOf v Is String
                    Return CStr(v)
                Case TypeOf v Is Boolean
                    Return If(CBool(v), "TRUE", "FALSE")
                Case TypeOf v Is Date
                    Dim d = CDate(v)
                    If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("d", CultureInfo.CurrentCulture)
                    Return d.ToString("d", CultureInfo.CurrentCulture) & " " & d.ToString("H:mm", CultureInfo.CurrentCulture)
                Case TypeOf v Is Double, TypeOf v Is Single, TypeOf v Is Decimal
                    Return CDbl(v).ToString("G10", CultureInfo.CurrentCulture)
                Case Else
                    Return Convert.ToString(v, CultureInfo.CurrentCulture)
            End Select
        End Function
    End Class

    ' A cell's fill: Color (an OLE colour, or a System.Drawing.Color when set), ColorIndex (palette index) and Pattern.
    Public Class Interior
        Private ReadOnly mSheet As Worksheet
        Private ReadOnly mRow As Integer
        Private ReadOnly mCol As Integer

        ' A few of Excel's default palette entries: index → RGB.
        Friend Shared ReadOnly Palette As New Dictionary(Of Integer, System.Drawing.Color) From {
            {1, System.Drawing.Color.FromArgb(0, 0, 0)}, {2, System.Drawing.Color.FromArgb(255, 255, 255)}, {3, System.Drawing.Color.FromArgb(255, 0, 0)},
            {4, System.Drawing.Color.FromArgb(0, 255, 0)}, {5, System.Drawing.Color.FromArgb(0, 0, 255)}, {6, System.Drawing.Color.FromArgb(255, 255, 0)},
            {15, System.Drawing.Color.FromArgb(192, 192, 192)}, {35, System.Drawing.Color.FromArgb(204, 255, 204)}, {36, System.Drawing.Color.FromArgb(255, 255, 153)},
            {37, System.Drawing.Color.FromArgb(153, 204, 255)}, {38, System.Drawing.Color.FromArgb(255, 153, 204)}, {40, System.Drawing.Color.FromArgb(255, 204, 153)},
            {44, System.Drawing.Color.FromArgb(255, 204, 0)}, {45, System.Drawing.Color.FromArgb(255, 153, 0)}}

        Friend Sub New(sheet As Worksheet, row As Integer, col As Integer)
            mSheet = sheet
            mRow = row
            mCol = col
        End Sub

        Private Sub SetFill(ole As Integer)
            Dim cell = mSheet.GetOrAddCell(mRow, mCol)
            cell.HasFill = True
            cell.FillOle = ole
            mSheet.Changed()
        End Sub

        Private Sub ClearFill()
            Dim cell = mSheet.GetCell(mRow, mCol)
            If cell IsNot Nothing Then cell.HasFill = False
            mSheet.Changed()
        End Sub

        Public Property Color As Object
            Get
                Dim cell = mSheet.GetCell(mRow, mCol)
                If cell Is Nothing OrElse Not cell.HasFill Then Return 16777215 ' white, as Excel answers for no fill
                Return cell.FillOle
            End Get
            Set(value As Object)
                ' A System.Drawing.Color is taken here as well as a number, while Excel's Color
                ' takes a numeric RGB value.
                If TypeOf value Is System.Drawing.Color Then
                    SetFill(ColorTranslator.ToOle(DirectCast(value, System.Drawing.Color)))
                Else
                    SetFill(CInt(value))
                End If
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Dim cell = mSheet.GetCell(mRow, mCol)
                If cell Is Nothing OrElse Not cell.HasFill Then Return CInt(Constants.xlNone)
                Return NearestIndex(ColorTranslator.FromOle(cell.FillOle))
            End Get
            Set(value As Object)
                Dim index = CInt(value)
                If index = Constants.xlNone Then
                    ClearFill()
                ElseIf Palette.ContainsKey(index) Then
                    SetFill(ColorTranslator.ToOle(Palette(index)))
                Else
                    Throw New System.Runtime.InteropServices.COMException("Unable to set the ColorIndex property of the Interior class")
                End If
            End Set
        End Property

        Public Property Pattern As Object
            Get
                Dim cell = mSheet.GetCell(mRow, mCol)
                If cell Is Nothing OrElse Not cell.HasFill Then Return CInt(Constants.xlNone)
                Return CInt(Constants.xlSolid)
            End Get
            Set(value As Object)
                ' Every pattern other than xlNone is kept as solid here, while Excel keeps the
                ' pattern that was asked for.
                If CInt(value) = Constants.xlNone Then
                    ClearFill()
                ElseIf CInt(Pattern) = Constants.xlNone Then
                    SetFill(ColorTranslator.ToOle(System.Drawing.Color.White))
                End If
            End Set
        End Property

        ' The palette index whose colour is nearest, as Excel answers for a colour outside the palette.
        Friend Shared Function NearestIndex(c As System.Drawing.Color) As Integer
            Dim best = 1, bestDistance = Integer.MaxValue
            For Each entry In Palette
                Dim p = entry.Value
                Dim d = (CInt(p.R) - c.R) ^ 2 + (CInt(p.G) - c.G) ^ 2 + (CInt(p.B) - c.B) ^ 2
                If d < bestDistance Then
                    bestDistance = CInt(d)
                    best = entry.Key
                End If
            Next
            Return best
        End Function
    End Class

    ' The workbook's custom document properties (Office's DocumentProperties, reached as Workbook.CustomDocumentProperties).
    Public Class DocumentProperties
        Implements IEnumerable

        Private ReadOnly mApp As Application
        Private ReadOnly mList As New List(Of DocumentProperty)

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        Friend Sub Changed()
            mApp.OnChanged()
        End Sub

        ' The property of that name; as in Excel, an absent name throws.
        Default Public ReadOnly Property Item(name As String) As DocumentProperty
            Get
                For Each p In mList
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("Invalid procedure call or argument: no custom document property named '" & name & "'.")
            End Get
        End Property

        ' Adds a property; one of the same name is replaced.
        Public Function Add(Name As String, LinkToContent As Boolean, Optional Type As Object = Nothing,
                            Optional Value As Object = Nothing, Optional LinkSource As Object = Nothing) As DocumentProperty
            ' The Type argument is ignored here and a property of the same name is replaced, while
            ' Office requires Type for an unlinked property and raises an error for a name already
            ' in use.
            mList.RemoveAll(Function(p) String.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase))
            Dim prop As New DocumentProperty(Me, Name, Value)
            mList.Add(prop)
            Changed()
            Return prop
        End Function

        Public Sub Remove(name As String)
            mList.Remove(Item(name))
            Changed()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToList().GetEnumerator()
        End Function
    End Class

    Public Class DocumentProperty
        Private ReadOnly mOwner As DocumentProperties
        Private mValue As Object

        Public ReadOnly Property Name As String

        Friend Sub New(owner As DocumentProperties, name As String, value As Object)
            mOwner = owner
            Me.Name = name
            mValue = value
        End Sub

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(value As Object)
                mValue = value
                mOwner.Changed()
            End Set
        End Property
    End Class

End Namespace
