' Binds a data source to a DataGridView and then lays out its columns by position for several
' screens, setting header texts, widths, formats and read-only flags on the leading columns and,
' in most routines, hiding the rest. Header texts come from EmbeddedStrings.ReadString by number,
' while the colors and number format are module-level fields shared by all the routines. Each
' routine clears DataSource before setting it, and only indexes columns after that.
' BindDefaultColumns and BindAltColumns delegate to ConfigureColumn and ApplyGridStyle, while the
' other routines set the same style properties inline, each with its own choices for sorting,
' alignment, editing and enabling.
Imports MiveZa
Namespace Global.App
''' <summary>
''' Shared grid layouts for the spooler screens. Every Bind routine indexes columns by position, so
''' the data source must have at least as many columns as the highest index the routine uses.
''' A hidden column's width 0 is given as the column's minimum width: .NET raises a smaller width to the minimum,
''' Mono throws.
''' </summary>
Module GridHelpers
    ''' <summary>
    ''' Header cell background for every Bind routine except BindGridAndMeasureWidth, which uses
    ''' SteelBlue instead.
    ''' </summary>
    Public HeaderBackColor As Color = Color.FromArgb(2, 70, 135)
    ''' <summary>
    ''' Selection background for every Bind routine except BindGridAndMeasureWidth, which selects in
    ''' white.
    ''' </summary>
    Public AccentColor As Color = Color.FromArgb(255, 96, 2)
    Public PrimaryColor As Color = Color.FromArgb(46, 92, 155)
    ''' <summary>
    ''' Only used as the format argument for column 0 in BindAltColumns, so there it acts as a cell
    ''' format string and right-aligns that column.
    ''' </summary>
    Public FirstHeaderText As String = EmbeddedStrings.ReadString(110600)
    ''' <summary>
    ''' Display format for the amount columns of BindDefaultColumns, BindAltColumns and
    ''' BindFormattedGrid; as a public field, reassigning it changes the format used by Bind calls
    ''' made afterwards.
    ''' </summary>
    Public NumberFormat As String = EmbeddedStrings.ReadString(333439)
    ''' <summary>
    ''' Example: width 0 with the WinForms default MinimumWidth of 5 gives Width 5 and Visible
    ''' False, while width 20 gives Width 20 and stays visible. A non-empty format also right-aligns
    ''' the cells, and an empty one leaves the column's existing format and alignment as they were.
    ''' Every column passed through here ends read-only.
    ''' </summary>
    Private Sub ConfigureColumn(ByVal column As DataGridViewColumn, ByVal headerText As String, ByVal width As Integer, Optional ByVal format As String = "")
        With column
            .HeaderText = headerText
            .Width = Math.Max(width, .MinimumWidth)
            If Not String.IsNullOrEmpty(format) Then
                .DefaultCellStyle.Format = format
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
            ' Visibility follows the requested width, not the clamped one, so a column raised to
            ' its minimum is still hidden.
            .Visible = width > 0
            .ReadOnly = True
        End With
    End Sub
    ''' <summary>
    ''' Loops over the columns that exist at call time, so it must run after DataSource is set;
    ''' columns added later get neither the header colors nor NotSortable. It finishes by showing
    ''' the grid and clearing any selection made during binding.
    ''' </summary>
    Private Sub ApplyGridStyle(ByVal grid As DataGridView, ByVal reserved As Integer)
        With grid
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .DefaultCellStyle.SelectionBackColor = AccentColor
            .DefaultCellStyle.SelectionForeColor = Color.White
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            .AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            For Each column As DataGridViewColumn In .Columns.Cast(Of DataGridViewColumn)()
                With column
                    .HeaderCell.Style.BackColor = HeaderBackColor
                    .HeaderCell.Style.ForeColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With
            Next
            .Visible = True
            .ClearSelection()
        End With
    End Sub
    ''' <summary>
    ''' Needs at least seven columns, or indexing Columns throws. Columns 2 to 5 get NumberFormat
    ''' with right alignment, column 6 a blank 20-pixel header, and every column from 7 on is
    ''' hidden; with exactly seven columns the loop from 7 to 6 runs zero times.
    ''' </summary>
    Public Sub BindDefaultColumns(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para tabla precios
        With grid
            ' Assigning Nothing first means that passing the same object again still rebinds,
            ' instead of the setter seeing an unchanged value.
            .DataSource = Nothing
            .DataSource = dataSource
            ConfigureColumn(.Columns(0), EmbeddedStrings.ReadString(333223), 65)
            ConfigureColumn(.Columns(1), EmbeddedStrings.ReadString(333236), 420)
            ConfigureColumn(.Columns(2), EmbeddedStrings.ReadString(333259), 64, NumberFormat)
            ConfigureColumn(.Columns(3), EmbeddedStrings.ReadString(111465), 164, NumberFormat)
            ConfigureColumn(.Columns(4), EmbeddedStrings.ReadString(333276), 83, NumberFormat)
            ConfigureColumn(.Columns(5), EmbeddedStrings.ReadString(111513), 164, NumberFormat)
            ConfigureColumn(.Columns(6), "", 20)
            For i1 As Integer = 7 To .ColumnCount - 1
                ConfigureColumn(.Columns(i1), "", 0)
            Next
            ' Styling comes after ConfigureColumn so its loop covers every bound column, and row
            ' auto-sizing is switched on once the column widths are final.
            ApplyGridStyle(grid, 0)
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        End With
    End Sub
    ''' <summary>
    ''' Same shape as BindDefaultColumns and also needs seven columns, but column 0 is formatted
    ''' with FirstHeaderText, only column 5 uses NumberFormat, and columns 1 to 4 keep their default
    ''' alignment.
    ''' </summary>
    Public Sub BindAltColumns(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para EE_ORDER
        With grid
            .DataSource = Nothing
            .DataSource = dataSource
            ConfigureColumn(.Columns(0), EmbeddedStrings.ReadString(333283), 65, FirstHeaderText)
            ConfigureColumn(.Columns(1), EmbeddedStrings.ReadString(333294), 40)
            ConfigureColumn(.Columns(2), EmbeddedStrings.ReadString(333303), 120)
            ConfigureColumn(.Columns(3), EmbeddedStrings.ReadString(333316), 150)
            ConfigureColumn(.Columns(4), EmbeddedStrings.ReadString(333236), 420)
            ConfigureColumn(.Columns(5), EmbeddedStrings.ReadString(111513), 165, NumberFormat)
            ConfigureColumn(.Columns(6), "", 20)
            For i1 As Integer = 7 To .ColumnCount - 1
                ConfigureColumn(.Columns(i1), "", 0)
            Next
            ApplyGridStyle(grid, 0)
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        End With
    End Sub
    ''' <summary>
    ''' Needs at least four columns. Unlike the other routines it makes every column sortable by
    ''' header click and explicitly unlocks column 2; other columns keep the ReadOnly state binding
    ''' gave them, and columns past 3 stay visible at their generated widths.
    ''' </summary>
    Public Sub BindLateBoundGrid(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para cuenta por cobrar
        With grid
            ' Hidden during rebinding and shown again at the end, so the intermediate layout is
            ' not painted.
            .Visible = False
            .DataSource = Nothing
            .DataSource = dataSource
            ' The loop variable is typed Object here, so these member accesses are late-bound and
            ' resolved at run time.
            For Each column In .Columns
                With column
                    .HeaderCell.Style.BackColor = HeaderBackColor
                    .HeaderCell.Style.ForeColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
            Next
            With .Columns(0)
                .HeaderText = EmbeddedStrings.ReadString(333223)
                .Width = 80
            End With
            With .Columns(1)
                .HeaderText = EmbeddedStrings.ReadString(333236)
                .Width = 300
            End With
            With .Columns(2)
                .ReadOnly = False
                .HeaderText = EmbeddedStrings.ReadString(333408)
                .Width = 80
            End With
            With .Columns(3)
                .HeaderText = ""
                .Width = 18
            End With
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .DefaultCellStyle.SelectionBackColor = AccentColor
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            .AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            .Visible = True
            .ClearSelection()
        End With
    End Sub
    ''' <summary>
    ''' Needs at least five columns. Columns 2 and 3 are the only editable ones, column 4 is a blank
    ''' 18-pixel column, and all from 5 on are hidden. The grid is disabled while rebinding and
    ''' re-enabled only when the source yields rows, so an empty source leaves it disabled.
    ''' </summary>
    Public Sub BindReadOnlyGrid(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para cuenta por pagar
        With grid
            .Visible = False
            .Enabled = False
            .DataSource = Nothing
            .DataSource = dataSource
            With .Columns(0)
                .HeaderText = EmbeddedStrings.ReadString(333223)
                .Width = 100
                .ReadOnly = True
            End With
            With .Columns(1)
                .HeaderText = EmbeddedStrings.ReadString(333236)
                .Width = 190
                .ReadOnly = True
            End With

            With .Columns(2)
                .HeaderText = EmbeddedStrings.ReadString(333423)
                .Width = 30
                .ReadOnly = False
            End With

            With .Columns(3)
                .HeaderText = EmbeddedStrings.ReadString(333430)
                .Width = 30
                .ReadOnly = False
            End With

            With .Columns(4)
                .HeaderText = ""
                .Width = 18
                .ReadOnly = True
            End With

            ' Trailing columns shrink to their minimum and are hidden, also locked so they cannot
            ' be edited through the keyboard.
            For i1 As Integer = 5 To .ColumnCount - 1
                With .Columns(i1)
                    .HeaderText = ""
                    .Width = .MinimumWidth
                    .Visible = False
                    .ReadOnly = True
                End With
            Next
            .Width = 363
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .DefaultCellStyle.SelectionBackColor = AccentColor
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            .AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            ' Applied after the per-column setup so every column, hidden ones included, gets the
            ' header colors, no sorting and left alignment.
            For I1 As Integer = 0 To .ColumnCount - 1
                .Columns(I1).HeaderCell.Style.BackColor = HeaderBackColor
                .Columns(I1).HeaderCell.Style.ForeColor = Color.White
                .Columns(I1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(I1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Next
            .Visible = True
            ' RowCount is read after binding; zero rows keep Enabled False from the start of the
            ' routine.
            If .RowCount > 0 Then
                .Enabled = True
            End If

            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Needs at least three columns. The final loop sets ReadOnly on every column after the
    ''' per-column setup, so nothing in this grid is editable; as in BindReadOnlyGrid it is
    ''' re-enabled only when rows exist.
    ''' </summary>
    Public Sub BindNarrowGrid(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para plan de pago 
        With grid
            .Visible = False
            .Enabled = False
            .DataSource = Nothing
            .DataSource = dataSource
            With .Columns(0)
                .HeaderText = EmbeddedStrings.ReadString(333223)
                .Width = 83
            End With
            With .Columns(1)
                .HeaderText = EmbeddedStrings.ReadString(333236)
                .Width = 315
            End With
            With .Columns(2)
                .HeaderText = ""
                .Width = 17
            End With
            For i1 As Integer = 3 To .ColumnCount - 1
                With .Columns(i1)
                    .HeaderText = ""
                    .Width = .MinimumWidth
                    .Visible = False
                End With
            Next
            ' The three visible columns take 83 + 315 + 17 = 415 pixels, leaving 3 of the 418.
            .Width = 418
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .DefaultCellStyle.SelectionBackColor = AccentColor
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .EnableHeadersVisualStyles = False
            .RowHeadersVisible = False
            .AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            .AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            For I1 As Integer = 0 To .ColumnCount - 1
                .Columns(I1).HeaderCell.Style.BackColor = HeaderBackColor
                .Columns(I1).HeaderCell.Style.ForeColor = Color.White
                .Columns(I1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(I1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(I1).ReadOnly = True
            Next
            .Visible = True
            If .RowCount > 0 Then
                .Enabled = True
            End If
            .ClearSelection()
        End With
    End Sub
    ''' <summary>
    ''' Needs at least seven columns. The grid stays visible while rebinding, sort modes are left as
    ''' binding set them, and columns from 7 on are hidden but keep their generated header text.
    ''' </summary>
    Public Sub BindFormattedGrid(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para Cobros 
        With grid
            .DataSource = Nothing
            .DataSource = dataSource
            With .Columns(0)
                .HeaderText = EmbeddedStrings.ReadString(333294)
                .Width = 40
            End With
            With .Columns(1)
                .HeaderText = EmbeddedStrings.ReadString(333303)
                .Width = 100
            End With
            With .Columns(2)
                .HeaderText = EmbeddedStrings.ReadString(333283)
                .Width = 75
                ' Column 2 takes its display format from FiscalGlobals.ServiceUrl.
                .DefaultCellStyle.Format = FiscalGlobals.ServiceUrl
            End With
            With .Columns(3)
                .HeaderText = EmbeddedStrings.ReadString(333316)
                .Width = 100
            End With
            With .Columns(4)
                .HeaderText = EmbeddedStrings.ReadString(333236)
                .Width = 204
            End With
            With .Columns(5)
                .HeaderText = EmbeddedStrings.ReadString(111513)
                .Width = 100
                .DefaultCellStyle.Format = NumberFormat
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            With .Columns(6)
                .HeaderText = ""
                .Width = 19
            End With
            ' Hidden by shrinking to MinimumWidth and clearing Visible, matching ConfigureColumn's
            ' handling of width 0.
            For i1 As Integer = 7 To .ColumnCount - 1
                .Columns(i1).Width = .Columns(i1).MinimumWidth
                .Columns(i1).Visible = False
            Next
            With grid
                .CellBorderStyle = DataGridViewCellBorderStyle.None
                .DefaultCellStyle.SelectionBackColor = AccentColor
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .EnableHeadersVisualStyles = False
                .RowHeadersVisible = False
                .AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                .AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            End With
            ' Runs after all widths are set and locks every column, hidden ones included.
            For I1 As Integer = 0 To .ColumnCount - 1
                .Columns(I1).HeaderCell.Style.BackColor = HeaderBackColor
                .Columns(I1).HeaderCell.Style.ForeColor = Color.White
                .Columns(I1).ReadOnly = True
            Next
            .Visible = True
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Uses its own palette (SteelBlue headers, white selection with black text and LightSteelBlue
    ''' grid lines) instead of the module colors. Needs at least four columns, leaves column 2 with
    ''' the ReadOnly state binding gave it, and records the summed width of all columns in
    ''' gridWidth.
    ''' </summary>
    Public Sub BindGridAndMeasureWidth(ByVal grid As DataGridView, ByVal dataSource As Object)
        'para Consulta ventas
        With grid
            .ClearSelection()
            .Columns.Clear()
            ' Disabling and re-enabling at once leaves Enabled True whatever it was before, for
            ' example after an earlier bind left the grid disabled.
            .Enabled = False
            .Enabled = True
            .DataSource = Nothing
            .DataSource = dataSource
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .DefaultCellStyle.SelectionBackColor = Color.White
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .GridColor = Color.LightSteelBlue
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .EnableHeadersVisualStyles = False
            .Columns(3).HeaderText = ""
            .RowHeadersVisible = False
            .Columns(0).Width = 100
            .Columns(1).Width = 190
            .Columns(2).Width = 20
            .Columns(3).Width = 30
            .ClearSelection()
            ' Reset before summing so each call measures only the current columns; with four
            ' columns the total is 100 + 190 + 20 + 30 = 340, and any further columns add their
            ' bound widths.
            gridWidth = 0
            For I1 As Integer = 0 To .ColumnCount - 1
                .Columns(I1).HeaderCell.Style.BackColor = Color.SteelBlue
                .Columns(I1).HeaderCell.Style.ForeColor = Color.White
                .Columns(I1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' Column 2 is skipped so it keeps whatever ReadOnly state binding gave it; every
                ' other column is locked.
                If Not I1 = 2 Then .Columns(I1).ReadOnly = True
                gridWidth += .Columns(I1).Width
            Next
        End With
    End Sub
    ''' <summary>
    ''' Module-level and private, written only by BindGridAndMeasureWidth; it holds the total from
    ''' the most recent call, whichever grid that was.
    ''' </summary>
    Private gridWidth As Integer = 0
End Module
End Namespace
