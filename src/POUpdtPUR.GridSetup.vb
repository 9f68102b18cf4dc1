' Builds the column layout of the form's DataGridView1 for item lines with store, item, batch,
' expiry, quantity, rate, discount and tax figures. One routine, SetupGridView1, creates 26
' columns and configures each one. It then clears the grid and adds the columns in display order.
' Every column but one uses the same lower-case key for Name and DataPropertyName, so cells can be
' looked up by that key and bound to a data-source field of that name. Editable entry columns sit
' beside Lavender read-only ones, and narrow '>' button columns follow the store, item, batch and
' expiry fields.
Imports System.Drawing.Printing
Imports System.Drawing.Font

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

#Region "GridView Module"
    ''' <summary>
    ''' Builds every column object first and touches DataGridView1 only at the end. The Add
    ''' sequence, not the declaration sequence, fixes each column's position; here the two happen to
    ''' match. One colour rule runs through the whole layout: columns users type into get no back
    ''' colour, read-only data columns are painted Lavender, and the '&gt;' button columns are
    ''' read-only but not tinted. No column is frozen, and every column is resizable.
    ''' </summary>
    Private Sub SetupGridView1()

        Dim colTranno As New DataGridViewTextBoxColumn
        With colTranno
            .HeaderText = "#."
            .Name = "tranno"
            .DataPropertyName = "tranno"
            .Width = 35
            ' Typed as Double even though the '#.' column is read-only, so its value can only come
            ' from code or binding. MiddleCenter alignment and Lavender mark it as display-only.
            .ValueType = GetType(System.Double)
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            ' Header clicks do nothing here, so row order stays as code or the data source set it.
            ' Every text and button column repeats this setting, while the numeric columns leave
            ' SortMode at their column type's default.
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.BackColor = Color.Lavender
        End With


        Dim colLocacode As New DataGridViewTextBoxColumn
        With colLocacode
            .HeaderText = "Store Id"
            .Name = "locacode"
            .DataPropertyName = "locacode"
            .ValueType = GetType(System.String)
            .Width = 40
            ' Editable and left without a back colour, which is how this layout tells input
            ' columns apart from the Lavender display columns.
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Visible = True
        End With


        ' Narrow '>' button beside the store code. Button cells cannot be typed into, so a click
        ' on one is something for the grid's CellClick or CellContentClick handling to act on,
        ' keyed by the Name h_locacode.
        Dim colLocacodeHelp As New DataGridViewButtonColumn
        With colLocacodeHelp
            .HeaderText = ">"
            .Name = "h_locacode"
            ' The bound name is '_locacode', not the 'h_' form used by the other three button
            ' columns. A data source meant to fill this cell must supply a field with exactly that
            ' name.
            .DataPropertyName = "_locacode"
            .Text = ">"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Visible = True
        End With

        ' Read-only and Lavender: the store name is shown, not entered, so its text has to be set
        ' by code or the bound data.
        Dim colLocadesc As New DataGridViewTextBoxColumn
        With colLocadesc
            .HeaderText = "StoreName"
            .ValueType = GetType(System.String)
            .Name = "locadesc"
            .DataPropertyName = "locadesc"
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Editable item code, untinted like the other input columns, followed at once by its own
        ' '>' button column.
        Dim colItemcode As New DataGridViewTextBoxColumn
        With colItemcode
            .HeaderText = "ItemCode"
            .Name = "itemcode"
            .DataPropertyName = "itemcode"
            .ValueType = GetType(System.String)
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim colItemcodeHelp As New DataGridViewButtonColumn
        With colItemcodeHelp
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_itemcode"
            .DataPropertyName = "h_itemcode"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim colItemdesc As New DataGridViewTextBoxColumn
        With colItemdesc
            .HeaderText = "Description"
            .ValueType = GetType(System.String)
            .Name = "itemdesc"
            .DataPropertyName = "itemdesc"
            ' At 250 pixels this is the widest column, more than three times the usual 75, to give
            ' item descriptions room.
            .Width = 250
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        Dim colPkngunit As New DataGridViewTextBoxColumn
        With colPkngunit
            .HeaderText = "Unit"
            .ValueType = GetType(System.String)
            .Name = "pkngunit"
            .DataPropertyName = "pkngunit"
            .Width = 35
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Read-only and Lavender, and only 35 pixels wide, the same as the Unit column before it.
        Dim colItemexpiry As New DataGridViewTextBoxColumn
        With colItemexpiry
            .HeaderText = "EXPIRY_TYPE"
            .ValueType = GetType(System.String)
            .Name = "itemexpiry"
            .DataPropertyName = "itemexpiry"
            .Width = 35
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' One of the few editable text columns, paired with the h_itembatchno button that is added
        ' right after it.
        Dim colItembatchno As New DataGridViewTextBoxColumn
        With colItembatchno
            .HeaderText = "Item Batch No."
            .ValueType = GetType(System.String)
            .Name = "itembatchno"
            .DataPropertyName = "itembatchno"
            .Width = 70
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim colItembatchnoHelp As New DataGridViewButtonColumn
        With colItembatchnoHelp
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_itembatchno"
            .DataPropertyName = "h_itembatchno"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' DataGridViewNumericTextBoxColumn is the project's own column type. Here it has
        ' AllowDecimal on, a 15-character input cap and a Decimal ValueType, the same settings
        ' every numeric column below repeats.
        Dim colMrprate As New DataGridViewNumericTextBoxColumn
        With colMrprate
            .HeaderText = "@MRP Rate"
            .Name = "mrprate"
            .DataPropertyName = "mrprate"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Limits typed text to 15 characters, digits, point and separators included;
            ' '123456789.12345' is exactly 15.
            .MaxInputLength = 15
            ' This is a display format only. A stored 1234.5 shows as '1,234.5000' and 0.25 as
            ' '0.2500', and the Decimal value itself is not rounded by it.
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        ' The expiry date is held as a String, not a DateTime, so typed or bound text is kept
        ' as-is. Any date checking has to happen in code that reads the cell.
        Dim colExpdate As New DataGridViewTextBoxColumn
        With colExpdate
            .HeaderText = "ExpiryDate"
            .Name = "expdate"
            .DataPropertyName = "expdate"
            .ValueType = GetType(System.String)
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' Fourth and last '>' button, placed right after the expiry date it accompanies.
        Dim colExpdateHelp As New DataGridViewButtonColumn
        With colExpdateHelp
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_expdate"
            .DataPropertyName = "h_expdate"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' BatchId and SysBatchId are both read-only and Lavender, so neither can be typed. Their
        ' values must come from code or the bound data.
        Dim colBatchid As New DataGridViewTextBoxColumn
        With colBatchid
            .HeaderText = "BatchId"
            .ValueType = GetType(System.String)
            .Name = "batchid"
            .DataPropertyName = "batchid"
            .Width = 70
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        Dim colSysbatchid As New DataGridViewTextBoxColumn
        With colSysbatchid
            .HeaderText = "SysBatchId"
            .ValueType = GetType(System.String)
            .Name = "sysbatchid"
            .DataPropertyName = "sysbatchid"
            .Width = 70
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With


        ' Quantity shows four decimals, so fractional quantities such as 2.5 display as '2.5000'.
        Dim colQty As New DataGridViewNumericTextBoxColumn
        With colQty
            .HeaderText = "Qty"
            .Name = "qty"
            .DataPropertyName = "qty"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        ' The per-unit rate is editable and keeps four decimals on screen, like MRP, discount and
        ' tax percentages.
        Dim colRate As New DataGridViewNumericTextBoxColumn
        With colRate
            .HeaderText = "@Rate"
            .Name = "rate"
            .DataPropertyName = "rate"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        ' Amount is editable even though a rate and quantity sit beside it; nothing here links the
        ' columns, so any arithmetic between them lives outside this layout.
        Dim colAmount As New DataGridViewNumericTextBoxColumn
        With colAmount
            .HeaderText = "Amount"
            .Name = "amount"
            .DataPropertyName = "amount"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            ' Money columns show two decimals: 1234.5 appears as '1,234.50', whereas rate and
            ' percentage columns show '1,234.5000'.
            .DefaultCellStyle.Format = "#,##0.00"
        End With

        ' Disc% and Discount are both editable, one with four decimals and one with two, the same
        ' pattern STax% and SalesTax follow below.
        Dim colDiscpct As New DataGridViewNumericTextBoxColumn
        With colDiscpct
            .HeaderText = "Disc%"
            .Name = "discpct"
            .DataPropertyName = "discpct"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With


        Dim colDiscamnt As New DataGridViewNumericTextBoxColumn
        With colDiscamnt
            .HeaderText = "Discount"
            .Name = "discamnt"
            .DataPropertyName = "discamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
        End With

        Dim colStaxpct As New DataGridViewNumericTextBoxColumn
        With colStaxpct
            .HeaderText = "STax%"
            .Name = "staxpct"
            .DataPropertyName = "staxpct"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        Dim colStaxamnt As New DataGridViewNumericTextBoxColumn
        With colStaxamnt
            .HeaderText = "SalesTax"
            .Name = "staxamnt"
            .DataPropertyName = "staxamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
        End With


        ' Unlike the amount, discount and tax columns, NetAmount is read-only and Lavender. Users
        ' cannot type it, so its value has to be set by code or arrive from the bound data.
        Dim colNetamnt As New DataGridViewNumericTextBoxColumn
        With colNetamnt
            .HeaderText = "NetAmount"
            .Name = "netamnt"
            .DataPropertyName = "netamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Read-only and Lavender like NetAmount; it keeps the same two-decimal money format.
        Dim colOthramnt As New DataGridViewNumericTextBoxColumn
        With colOthramnt
            .HeaderText = "OthrAmnt"
            .Name = "othramnt"
            .DataPropertyName = "othramnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' The header reads 'ItemCostPrice' while the Name and bound key are 'itemconsprice';
        ' lookups by Name must use the latter spelling.
        Dim colItemconsprice As New DataGridViewNumericTextBoxColumn
        With colItemconsprice
            .HeaderText = "ItemCostPrice"
            .Name = "itemconsprice"
            .DataPropertyName = "itemconsprice"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        With DataGridView1
            ' Turning off AllowUserToAddRows removes the grid's blank new-row line, so rows appear
            ' only when code or the data source adds them.
            .AllowUserToAddRows = False
            ' Users also cannot remove rows with the Delete key, so any row deletion must be done
            ' in code.
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            ' Clearing first lets the routine be rerun to reset the layout; without it, a second
            ' call would append another 26 columns. It also drops any column added to the grid
            ' earlier.
            .Columns.Clear()

            ' Add order gives tranno index 0 and itemconsprice index 25, and code that reads cells
            ' by index depends on this sequence. The widths add up to 1735 pixels before row
            ' headers.
            .Columns.Add(colTranno)
            .Columns.Add(colLocacode)
            .Columns.Add(colLocacodeHelp)
            .Columns.Add(colLocadesc)
            .Columns.Add(colItemcode)
            .Columns.Add(colItemcodeHelp)
            .Columns.Add(colItemdesc)
            .Columns.Add(colPkngunit)
            .Columns.Add(colItemexpiry)
            .Columns.Add(colItembatchno)
            .Columns.Add(colItembatchnoHelp)
            .Columns.Add(colMrprate)
            .Columns.Add(colExpdate)
            .Columns.Add(colExpdateHelp)
            .Columns.Add(colBatchid)
            .Columns.Add(colSysbatchid)
            .Columns.Add(colQty)
            .Columns.Add(colRate)
            .Columns.Add(colAmount)
            .Columns.Add(colDiscpct)
            .Columns.Add(colDiscamnt)
            .Columns.Add(colStaxpct)
            .Columns.Add(colStaxamnt)
            .Columns.Add(colNetamnt)
            .Columns.Add(colOthramnt)
            .Columns.Add(colItemconsprice)

            ' Forces a repaint so the newly built column set is drawn at once.
            .Refresh()
        End With
    End Sub
#End Region
End Class
