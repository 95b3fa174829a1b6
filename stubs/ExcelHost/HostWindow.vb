' Stands in for Excel's window: it loads the add-in, shows its ribbon (tabs, groups, buttons, check boxes,
' edit boxes, drop-downs) kept in step with the ribbon's state, above a grid of the active worksheet, with a
' workbook switcher, a fill-colour chooser for the active cell and the active workbook's custom properties.
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel

Namespace ExcelHost

    Public Class HostWindow
        Inherits Form

        ''' <summary>
        ''' Only the first 100 rows and the 26 columns A to Z of the active sheet are shown and can
        ''' be edited here, whereas an Excel worksheet has 1,048,576 rows and 16,384 columns. Cells
        ''' beyond them never reach the grid.
        ''' </summary>
        Private Const GridRows As Integer = 100
        Private Const GridColumns As Integer = 26

        ' Fill colours offered for the active cell: Excel colour index and name (-4142 = no fill).
        Private Shared ReadOnly FillChoices As Integer() = {Excel.Constants.xlNone, 35, 36, 6, 45, 3, 37, 15}
        ''' <summary>
        ''' Only these eight colour indexes can be chosen, unlike Excel's full fill palette. When
        ''' the active cell has any other fill, Array.IndexOf gives -1 in RefreshView and the
        ''' chooser shows no selection.
        ''' </summary>
        Private Shared ReadOnly FillNames As String() = {"No fill", "35 Light green", "36 Light yellow", "6 Yellow", "45 Orange", "3 Red", "37 Pale blue", "15 Grey"}
        Private Shared ReadOnly FillColors As Color() = {Color.Empty, Color.FromArgb(204, 255, 204), Color.FromArgb(255, 255, 153),
            Color.FromArgb(255, 255, 0), Color.FromArgb(255, 153, 0), Color.FromArgb(255, 0, 0), Color.FromArgb(153, 204, 255), Color.FromArgb(192, 192, 192)}

        Public ReadOnly Property Application As Excel.Application
        Public ReadOnly Property AddIn As Microsoft.Office.Tools.Excel.AddInBase
        Public ReadOnly Property Ribbons As RibbonBase()

        Public ReadOnly RibbonTabs As New TabControl()
        Public ReadOnly Grid As New DataGridView()
        Public ReadOnly WorkbookList As New ComboBox()
        Public ReadOnly FillList As New ComboBox()
        Public ReadOnly PropertyGrid As New DataGridView()

        Private ReadOnly mTabPages As New List(Of KeyValuePair(Of RibbonTab, TabPage))
        Private mSyncing As Boolean
        Private mRenderPending As Boolean
        Private ReadOnly mFits As New List(Of Action)
        Private Const GroupHeight As Integer = 112

        ' Loads the add-in from the assembly into a new Excel with one empty workbook "Book1" and shows the window.
        Public Shared Function Launch(addInAssembly As Reflection.Assembly) As HostWindow
            Dim app As New Excel.Application()
            app.Workbooks.Add("Book1")
            Dim addInType = addInAssembly.GetTypes().First(
                Function(t) GetType(Microsoft.Office.Tools.Excel.AddInBase).IsAssignableFrom(t) AndAlso Not t.IsAbstract)
            Dim addIn = DirectCast(Activator.CreateInstance(addInType, True), Microsoft.Office.Tools.Excel.AddInBase)
            Dim ribbons = addIn.Start(app)
            Dim window As New HostWindow(app, addIn, ribbons)
            window.Show()
            Return window
        End Function

        Private Sub New(app As Excel.Application, addIn As Microsoft.Office.Tools.Excel.AddInBase, ribbons As RibbonBase())
            Me.Application = app
            Me.AddIn = addIn
            Me.Ribbons = ribbons
            Name = "EXCEL"
            Text = "Excel"
            Size = New Size(1200, 800)

            ' Grid of the active sheet.
            Grid.Dock = DockStyle.Fill
            Grid.AllowUserToAddRows = False
            Grid.AllowUserToDeleteRows = False
            Grid.SelectionMode = DataGridViewSelectionMode.CellSelect
            Grid.ColumnCount = GridColumns
            For c = 0 To GridColumns - 1
                Grid.Columns(c).HeaderText = ChrW(AscW("A"c) + c)
                Grid.Columns(c).Width = 80
                Grid.Columns(c).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            Grid.RowCount = GridRows
            For r = 0 To GridRows - 1
                Grid.Rows(r).HeaderCell.Value = (r + 1).ToString()
            Next
            Grid.RowHeadersWidth = 55
            AddHandler Grid.CellEndEdit, AddressOf Grid_CellEndEdit
            AddHandler Grid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged

            ' Workbook switcher and fill colour.
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
            WorkbookList.DropDownStyle = ComboBoxStyle.DropDownList
            WorkbookList.Width = 200
            AddHandler WorkbookList.SelectionChangeCommitted, AddressOf WorkbookList_SelectionChangeCommitted
            FillList.DropDownStyle = ComboBoxStyle.DropDownList
            FillList.DrawMode = DrawMode.OwnerDrawFixed
            FillList.Width = 160
            FillList.Items.AddRange(FillNames)
            AddHandler FillList.DrawItem, AddressOf FillList_DrawItem
            AddHandler FillList.SelectionChangeCommitted, AddressOf FillList_SelectionChangeCommitted
            bar.Controls.Add(New Label With {.Text = "Workbook:", .AutoSize = True, .Margin = New Padding(3, 7, 0, 0)})
            bar.Controls.Add(WorkbookList)
            bar.Controls.Add(New Label With {.Text = "Fill colour:", .AutoSize = True, .Margin = New Padding(12, 7, 0, 0)})
            bar.Controls.Add(FillList)

            ' Custom document properties of the active workbook.
            Dim propsPanel As New Panel With {.Dock = DockStyle.Right, .Width = 280}
            PropertyGrid.Dock = DockStyle.Fill
            PropertyGrid.ColumnCount = 2
            PropertyGrid.Columns(0).HeaderText = "Name"
            PropertyGrid.Columns(1).HeaderText = "Value"
            PropertyGrid.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            PropertyGrid.RowHeadersWidth = 25
            PropertyGrid.AllowUserToAddRows = True
            PropertyGrid.AllowUserToDeleteRows = True
            AddHandler PropertyGrid.CellEndEdit, Sub(s, e) ApplyProperties()
            AddHandler PropertyGrid.UserDeletedRow, Sub(s, e) ApplyProperties()
            propsPanel.Controls.Add(PropertyGrid)
            propsPanel.Controls.Add(New Label With {.Text = "Workbook custom properties", .Dock = DockStyle.Top})

            ' The ribbon.
            RibbonTabs.Dock = DockStyle.Top
            RibbonTabs.Height = GroupHeight + 60
            For Each rb In ribbons
                For Each rtab In rb.Tabs
                    mTabPages.Add(New KeyValuePair(Of RibbonTab, TabPage)(rtab, BuildTab(rtab)))
                Next
                AddHandler rb.ActivateTabRequested, AddressOf ActivateTab
            Next
            SyncTabPages()

            Controls.Add(Grid)
            Controls.Add(propsPanel)
            Controls.Add(bar)
            Controls.Add(RibbonTabs)

            AddHandler app.Changed, AddressOf Application_Changed
            AddHandler Load, Sub() mFits.ForEach(Sub(f) f())
            RefreshView()
        End Sub

        ' Runs what a person's action starts; an exception from the add-in is shown, as Excel shows add-in errors.
        Private Sub RunAction(action As Action)
            Try
                action()
            Catch ex As Exception
                MessageBox.Show(Me, ex.ToString(), "Microsoft Excel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ' ---- Ribbon ----

        Private Function BuildTab(tab As RibbonTab) As TabPage
            Dim page As New TabPage(tab.Label) With {.Name = tab.Name}
            Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
            For Each grp In tab.Groups
                panel.Controls.Add(BuildGroup(grp))
            Next
            page.Controls.Add(panel)
            Watch(tab, Sub()
                           page.Text = tab.Label
                           SyncTabPages()
                       End Sub)
            Return page
        End Function

        ''' <summary>
        ''' Each group is drawn as a plain box of its items. A dialog launcher is not drawn here,
        ''' whereas Excel shows it in the group's corner.
        ''' </summary>
        Private Function BuildGroup(grp As RibbonGroup) As Control
            Dim box As New GroupBox With {.Name = grp.Name}
            Dim panel As New FlowLayoutPanel With {.Location = New Point(4, 16), .FlowDirection = FlowDirection.TopDown, .WrapContents = True}
            Dim members As New List(Of KeyValuePair(Of Control, RibbonControl))
            For Each item In grp.Items
                Dim c = BuildControl(item)
                If c IsNot Nothing Then
                    panel.Controls.Add(c)
                    members.Add(New KeyValuePair(Of Control, RibbonControl)(c, item))
                End If
            Next
            box.Controls.Add(panel)
            ' Lays the controls out in columns, as a ribbon group does, and sizes the group to them.
            Dim fit = Sub()
                          panel.Size = New Size(4000, GroupHeight)
                          panel.PerformLayout()
                          Dim width = 40
                          For Each m In members
                              If m.Value.Visible Then width = Math.Max(width, m.Key.Right + m.Key.Margin.Right)
                          Next
                          panel.Width = width
                          box.Size = New Size(Math.Max(width + 8, TextRenderer.MeasureText(grp.Label, box.Font).Width + 16), GroupHeight + 22)
                      End Sub
            mFits.Add(fit)
            For Each m In members
                AddHandler m.Value.PropertyChanged, Sub(s, e) fit()
            Next
            Watch(grp, Sub()
                           box.Text = grp.Label
                           box.Visible = grp.Visible
                           box.Enabled = grp.Enabled
                           fit()
                       End Sub)
            Return box
        End Function

        Private Function BuildControl(item As RibbonControl) As Control
            Select Case True
                Case TypeOf item Is RibbonButton
                    Dim rbtn = DirectCast(item, RibbonButton)
                    ' Only the label appears on the button here. The button's image, size and
                    ' screen tips are not shown, though Excel shows them.
                    Dim b As New Button With {.Name = item.Name, .AutoSize = True}
                    AddHandler b.Click, Sub() RunAction(AddressOf rbtn.PerformClick)
                    Watch(item, Sub() ShowState(b, item, item.Label))
                    Return b

                Case TypeOf item Is RibbonCheckBox
                    Dim rchk = DirectCast(item, RibbonCheckBox)
                    Dim cb As New CheckBox With {.Name = item.Name, .AutoSize = True, .AutoCheck = False}
                    AddHandler cb.Click, Sub() RunAction(AddressOf rchk.PerformClick)
                    Watch(item, Sub()
                                    ShowState(cb, item, item.Label)
                                    cb.Checked = rchk.Checked
                                End Sub)
                    Return cb

                Case TypeOf item Is RibbonEditBox
                    Dim reb = DirectCast(item, RibbonEditBox)
                    Dim tb As New TextBox With {.Name = item.Name, .Width = 120}
                    Dim pair = LabelledPair(item, tb)
                    ' Each keystroke sets the ribbon model's Text at once here. In Excel, an edit
                    ' box's new text reaches the add-in only when the user presses Enter or leaves
                    ' the box.
                    AddHandler tb.TextChanged, Sub()
                                                   If Not mSyncing Then RunAction(Sub() reb.Text = tb.Text)
                                               End Sub
                    Watch(item, Sub()
                                    ShowState(pair, item, Nothing)
                                    pair.Controls(0).Text = item.Label
                                    If tb.Text <> reb.Text Then tb.Text = reb.Text
                                End Sub)
                    Return pair

                Case TypeOf item Is RibbonDropDown
                    Dim rdd = DirectCast(item, RibbonDropDown)
                    Dim combo As New ComboBox With {.Name = item.Name, .Width = 170, .DropDownStyle = ComboBoxStyle.DropDownList}
                    Dim pair = LabelledPair(item, combo)
                    AddHandler combo.SelectionChangeCommitted, Sub() RunAction(Sub() rdd.PerformSelect(combo.SelectedIndex))
                    Watch(item, Sub()
                                    ShowState(pair, item, Nothing)
                                    pair.Controls(0).Text = item.Label
                                    combo.Items.Clear()
                                    For Each ddi In rdd.Items
                                        combo.Items.Add(ddi.Label)
                                    Next
                                    If rdd.SelectedItemIndex < combo.Items.Count Then combo.SelectedIndex = rdd.SelectedItemIndex
                                End Sub)
                    Return pair
            End Select
            ' Ribbon controls other than buttons, check boxes, edit boxes and drop-downs get no
            ' control here. Menus, galleries, split buttons, labels and separators stay hidden,
            ' though Excel shows them.
            Return Nothing
        End Function

        Private Shared Function LabelledPair(item As RibbonControl, input As Control) As FlowLayoutPanel
            Dim pair As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink,
                .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
            pair.Controls.Add(New Label With {.AutoSize = True})
            pair.Controls.Add(input)
            Return pair
        End Function

        Private Shared Sub ShowState(c As Control, item As RibbonComponent, label As String)
            If label IsNot Nothing Then c.Text = label
            c.Enabled = item.Enabled
            c.Visible = item.Visible
        End Sub

        ' Applies the component's state now and whenever it changes.
        Private Sub Watch(component As RibbonComponent, sync As Action)
            Dim apply = Sub()
                            mSyncing = True
                            Try
                                sync()
                            Finally
                                mSyncing = False
                            End Try
                        End Sub
            apply()
            AddHandler component.PropertyChanged, Sub(s, e) apply()
        End Sub

        ' Shows the visible tabs in the ribbon's order, keeping the selected one.
        Private Sub SyncTabPages()
            Dim selected = RibbonTabs.SelectedTab
            Dim wanted = mTabPages.Where(Function(p) p.Key.Visible).Select(Function(p) p.Value).ToList()
            If wanted.SequenceEqual(RibbonTabs.TabPages.Cast(Of TabPage)()) Then Return
            RibbonTabs.TabPages.Clear()
            For Each page In wanted
                RibbonTabs.TabPages.Add(page)
            Next
            If selected IsNot Nothing AndAlso wanted.Contains(selected) Then RibbonTabs.SelectedTab = selected
        End Sub

        Private Sub ActivateTab(controlId As String)
            For Each p In mTabPages
                If p.Key.ControlId.ToString() = controlId AndAlso RibbonTabs.TabPages.Contains(p.Value) Then
                    RibbonTabs.SelectedTab = p.Value
                End If
            Next
        End Sub

        ' ---- Worksheet, workbooks and properties ----

        Private ReadOnly Property ActiveSheet As Excel.Worksheet
            Get
                Return DirectCast(Application.ActiveSheet, Excel.Worksheet)
            End Get
        End Property

        Private Sub Application_Changed(sender As Object, e As EventArgs)
            ' Redraw once after a run of changes.
            If mRenderPending OrElse Not IsHandleCreated Then Return
            mRenderPending = True
            BeginInvoke(New Action(AddressOf RefreshView))
        End Sub

        ' Redraws the grid, the workbook list and the properties from the model.
        Public Sub RefreshView()
            mRenderPending = False
            mSyncing = True
            Try
                Dim wb = Application.ActiveWorkbook
                Text = wb.Name & " - Excel"
                Dim names = Application.Workbooks.Cast(Of Excel.Workbook)().Select(Function(w) w.Name).ToList()
                If Not names.SequenceEqual(WorkbookList.Items.Cast(Of String)()) Then
                    WorkbookList.Items.Clear()
                    WorkbookList.Items.AddRange(names.ToArray())
                End If
                WorkbookList.SelectedIndex = names.IndexOf(wb.Name)

                Dim sheet = ActiveSheet
                For r = 1 To GridRows
                    For c = 1 To GridColumns
                        Dim rng = DirectCast(sheet.Cells(r, c), Excel.Range)
                        Dim cell = Grid(c - 1, r - 1)
                        If Not Grid.IsCurrentCellInEditMode OrElse cell IsNot Grid.CurrentCell Then cell.Value = rng.Text
                        ' Any pattern other than none is drawn as a solid fill of Interior.Color.
                        ' Excel would also draw the pattern itself and its pattern colour.
                        Dim back = If(CInt(rng.Interior.Pattern) = Excel.Constants.xlNone, Color.Empty, ColorTranslator.FromOle(CInt(rng.Interior.Color)))
                        If cell.Style.BackColor <> back Then cell.Style.BackColor = back
                    Next
                Next
                Dim active = Application.ActiveCell
                If active.Row <= GridRows AndAlso active.Column <= GridColumns Then
                    Dim target = Grid(active.Column - 1, active.Row - 1)
                    If Grid.CurrentCell IsNot target AndAlso Not Grid.IsCurrentCellInEditMode Then Grid.CurrentCell = target
                End If

                FillList.SelectedIndex = Array.IndexOf(FillChoices, CInt(active.Interior.ColorIndex))
                RenderProperties(DirectCast(wb.CustomDocumentProperties, Excel.DocumentProperties))
            Finally
                mSyncing = False
            End Try
        End Sub

        Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
            If mSyncing Then Return
            Dim text = Convert.ToString(Grid(e.ColumnIndex, e.RowIndex).Value)
            ' A person typing: numbers are kept as numbers, blank empties the cell.
            Dim number As Double
            Dim value As Object = text
            If text = "" Then
                value = Nothing
            ElseIf Double.TryParse(text, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, number) Then
                value = number
            End If
            Dim sheet = ActiveSheet
            RunAction(Sub() sheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1) = value)
            RefreshView()
        End Sub

        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs)
            If mSyncing OrElse Grid.CurrentCell Is Nothing Then Return
            DirectCast(ActiveSheet.Cells(Grid.CurrentCell.RowIndex + 1, Grid.CurrentCell.ColumnIndex + 1), Excel.Range).Activate()
        End Sub

        Private Sub WorkbookList_SelectionChangeCommitted(sender As Object, e As EventArgs)
            If WorkbookList.SelectedIndex >= 0 Then Application.Workbooks(WorkbookList.SelectedIndex + 1).Activate()
        End Sub

        Private Sub FillList_SelectionChangeCommitted(sender As Object, e As EventArgs)
            If FillList.SelectedIndex < 0 Then Return
            Dim index = FillChoices(FillList.SelectedIndex)
            RunAction(Sub() Application.ActiveCell.Interior.ColorIndex = index)
        End Sub

        Private Sub FillList_DrawItem(sender As Object, e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 Then Return
            Dim swatch As New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, 16, e.Bounds.Height - 4)
            Dim index = FillChoices(e.Index)
            If index <> Excel.Constants.xlNone Then
                Using brush As New SolidBrush(FillColors(e.Index))
                    e.Graphics.FillRectangle(brush, swatch)
                End Using
            End If
            e.Graphics.DrawRectangle(Pens.Gray, swatch)
            TextRenderer.DrawText(e.Graphics, FillNames(e.Index), e.Font, New Point(e.Bounds.X + 22, e.Bounds.Y + 1), e.ForeColor)
        End Sub

        Private Sub RenderProperties(props As Excel.DocumentProperties)
            If PropertyGrid.IsCurrentCellInEditMode Then Return
            Dim shown = PropertyGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                Select(Function(r) Convert.ToString(r.Cells(0).Value) & "=" & Convert.ToString(r.Cells(1).Value)).ToList()
            Dim model = props.Cast(Of Excel.DocumentProperty)().Select(Function(p) p.Name & "=" & Convert.ToString(p.Value)).ToList()
            If shown.SequenceEqual(model) AndAlso PropertyGrid.Tag Is props Then Return
            PropertyGrid.Rows.Clear()
            For Each p As Excel.DocumentProperty In props
                Dim i = PropertyGrid.Rows.Add(p.Name, Convert.ToString(p.Value))
                PropertyGrid.Rows(i).Tag = p
            Next
            PropertyGrid.Tag = props
        End Sub

        ' Writes the properties view back to the active workbook: changed or new rows are added, missing names removed.
        Private Sub ApplyProperties()
            If mSyncing Then Return
            Dim props = DirectCast(Application.ActiveWorkbook.CustomDocumentProperties, Excel.DocumentProperties)
            Dim keep As New List(Of String)
            For Each row As DataGridViewRow In PropertyGrid.Rows
                If row.IsNewRow Then Continue For
                Dim name = Convert.ToString(row.Cells(0).Value).Trim()
                If name = "" Then Continue For
                Dim text = Convert.ToString(row.Cells(1).Value)
                Dim old = TryCast(row.Tag, Excel.DocumentProperty)
                keep.Add(name)
                If old IsNot Nothing AndAlso old.Name = name AndAlso Convert.ToString(old.Value) = text Then Continue For
                row.Tag = props.Add(name, False, Nothing, text)
            Next
            For Each p In props.Cast(Of Excel.DocumentProperty)().ToList()
                If Not keep.Contains(p.Name, StringComparer.OrdinalIgnoreCase) Then props.Remove(p.Name)
            Next
        End Sub

    End Class

End Namespace
