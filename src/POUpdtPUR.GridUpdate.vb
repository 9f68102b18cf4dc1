Imports System.Math
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient
Imports SYROTO.CommFunctions
Imports SYROTO.DBFunctions
Imports SYROTO.CommModule
Imports SYROTO.DLLModule
Imports SYROTO.MasterHelp
Imports SYROTO.HelpModule
Partial Public Class POUpdtPUR

    'This is a very complex form

    'Particularly its datagridview control, several columns of which 
    'comprise of lookup columns (which on pressing F1 provides a list of 
    'choices to choose from), which means, coding is required in several 
    'events!

    'Secondly the discount is not a simple one: it is  pctwise and 
    'additional as follows:
    'discamnt (given a discpct) is updated in the grid
    'discamnt is then deducted from gridamount to arrive at
    'staxamnt (given a staxpct)
    'finally discamnt, staxamnt, lessamount are aggregated.
    'accordingly there are several controls which are beneficiaries
    'of the textchanged/lostfocus event, as below
    'discamnt: textchanged and also lostfocus for the grid
    'staxamnt: lostfocus and textchanged for the grid
    'finally the grid has to be aggregated across its records

    'end of special comments


    '27 Jul 2007 First Cut Code Completion
    'revert back to old code for checks purpose
    Private Sub Datagridupdate1(ByVal M_RowIndex As Double, ByVal MIs_HelpKey As Boolean, ByVal MIsEdit As Boolean)     'The last 2 parameters are meant to overload the bahaviour of textchanged befaviour

        ' Recalculates the current grid row after an edit, then refreshes the document totals. The
        ' work done depends only on the name of the current column. M_RowIndex is only compared
        ' with the last row index. MIs_HelpKey opens a lookup before the column work. MIsEdit
        ' decides whether the ITEMCODE branch rereads the item master.
        Dim RsTemp As DataTable
        Dim pickdatebatch As String
        Dim batchvar As DataTable

        ' Nothing happens, totals included, unless AddMode is at least 1, the grid is editable and
        ' it has a row. Every branch below reads CurrentCell and CurrentRow, so a current cell
        ' must be set when this is called.
        If AddMode >= 1 And DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
            ' The message is cleared to a single space rather than to an empty string.
            txtMessage.Text = " "

            If MIs_HelpKey = True Then
                With DataGridView1
                    ' A help key on these three columns writes the lookup result into the cell and
                    ' then falls through to the column branches below. The chosen location or item
                    ' code is therefore validated in the same call, while an acctcode pick gets no
                    ' validation here.
                    If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ACCTCODE" Then
                        'Needs conscious body?
                        DataGridView1.CurrentRow.Cells("acctcode").Value = HelpShow("acctcode", Me.Name, "", "acctcode", CInt(Val(brancode.Text)), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                        'Needs conscious body?
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", CInt(Val(brancode.Text)), "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        'Needs conscious body?
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", CInt(Val(brancode.Text)), "")
                    End If
                    ' Focus goes back to the grid once the lookup closes.
                    .Focus()
                End With
            End If
            'End of the help keyin condition

            With DataGridView1
                ' Column names are compared in upper case, so the casing of the grid's column
                ' names does not matter. The H_ columns always open a lookup; the plain columns do
                ' so only when the cell holds "?".
                If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then

                    'this is the code that enables incremental location codes, if the locacode is an overwrite..
                    'the main effort was to enhance the abovesaid condition with m_rowindex=.rows.count-1 but failed..
                    'thus coming back to orig coding: enhanced upto here: we flushed out the character and then 

                    'Checking for locacode help

                    If DataGridView1.CurrentRow.Cells("locacode").Value = "?" Then
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", CInt(Val(brancode.Text)), "")
                    End If

                    mQuery = "Select * from icloca" & sYearTag & " "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                    mQuery = mQuery & "and (inactive is null or inactive<=0) "
                    ' Val turns the cell into a number before it goes into the query. A blank cell
                    ' looks up code 0, and "12ab" looks up 12. sYearTag is appended to the table
                    ' name to choose the table.
                    mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                    'the above condition calls for a correction
                    'the locacode returns 0 when blank and is not handled in the grid
                    RsTemp = getdata(dsnCompType, dsnCompStr, mQuery)

                    txtMessage.Text = " "

                    ' When nothing is found, a blank code is accepted silently and only a
                    ' non-blank code beeps and shows the message. The typed value stays in the
                    ' cell either way.
                    If RsTemp.Rows.Count <= 0 Then
                        'in case the item is not defined
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        Else
                        End If
                    Else
                        ' A found row with a null code is rejected unless the current row is the
                        ' last grid row, which is let through.
                        If IsDBNull(RsTemp.Rows(0).Item("locacode")) Then
                            'loose check: code this better
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            Else
                                'Allow in case the last row is unindexed
                                'record blank var?
                            End If
                            'end of code better
                        Else
                            ' A null description becomes an empty string. Nothing is written when
                            ' validation fails, so an earlier description stays.
                            DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(RsTemp.Rows(0).Item("locadesc")), "", RsTemp.Rows(0).Item("locadesc"))
                        End If
                        'end of validation code for not found locacode
                    End If
                    'end of code for an invalid locacode

                    mlocacode_defa = DataGridView1("locacode", .CurrentCell.RowIndex).Value
                    mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value

                    ' The header fields are copied from the row before ShowStock runs, and this
                    ' happens even when the code was rejected.
                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

                    'Show_Stock
                    ShowStock()
                    'End of code: Show_Stock

                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_LOCACODE" Then

                    ' Same validation as the LOCACODE branch, but the lookup opens without needing
                    ' "?". Keep both branches in step.
                    DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", CInt(Val(brancode.Text)), "")

                    mQuery = "Select * from icloca" & sYearTag & " "
                    mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                    mQuery = mQuery & "and (inactive is null or inactive<=0) "
                    mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                    'the above condition calls for a correction
                    'the locacode returns 0 when blank and is not handled in the grid
                    RsTemp = getdata(dsnCompType, dsnCompStr, mQuery)

                    txtMessage.Text = " "

                    If RsTemp.Rows.Count <= 0 Then
                        'in case the item is not defined
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        Else
                        End If
                    Else
                        If IsDBNull(RsTemp.Rows(0).Item("locacode")) Then
                            'loose check: code this better
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            Else
                                'Allow in case the last row is unindexed
                                'record blank var?
                            End If
                            'end of code better
                        Else
                            DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(RsTemp.Rows(0).Item("locadesc")), "", RsTemp.Rows(0).Item("locadesc"))
                        End If
                        'end of validation code for not found locacode
                    End If
                    'end of code for an invalid locacode

                    mlocacode_defa = DataGridView1("locacode", .CurrentCell.RowIndex).Value
                    mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

                    ShowStock()

                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then

                    'WARNING: Check for Help 
                    'Note: on Assignment of the helpshow value, master information 
                    'is displayed. Secondly the rowindex of the grid should not 
                    'be in edit mode

                    If DataGridView1.CurrentRow.Cells("itemcode").Value = "?" Then
                        ' Choosing through "?" forces MIsEdit, so the item master is reread even
                        ' if the caller passed False.
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", CInt(Val(brancode.Text)), "")
                        'Force the present condition for blank values only
                        'Code this better
                        MIsEdit = True
                    End If

                    ' With MIsEdit False the item details are left alone, but the amount chain
                    ' below still runs.
                    If MIsEdit = True Then

                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                        'the above condition calls for a correction
                        'the doclocacode returns 0 when blank and is not handled in the grid
                        RsTemp = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "
                        ' The description is blanked first so a rejected item code leaves no stale
                        ' description behind.
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "

                        ' Same acceptance rule as for locations: a blank code passes silently.
                        If RsTemp.Rows.Count <= 0 Then
                            'in case the item is not defined
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            Else
                            End If
                        Else
                            If IsDBNull(RsTemp.Rows(0).Item("itemcode")) Then
                                'loose check: code this better
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                Else
                                    'Allow in case the last row is unindexed
                                    'record blank var?
                                End If
                                'end of code better
                            Else
                                ' Only non-null master fields are copied, and a null keeps what
                                ' the row already holds. The master staxpct replaces any
                                ' percentage the user typed, but the purchase rate is not taken
                                ' from the master.
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(RsTemp.Rows(0).Item("ItemDesc")), "", RsTemp.Rows(0).Item("ItemDesc"))
                                If IsDBNull(RsTemp.Rows(0).Item("pkngunit")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(RsTemp.Rows(0).Item("pkngunit"))
                                End If
                                If IsDBNull(RsTemp.Rows(0).Item("itemexpiry")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemexpiry").Value = Trim(RsTemp.Rows(0).Item("itemexpiry"))
                                End If
                                If IsDBNull(RsTemp.Rows(0).Item("staxpct")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("staxpct").Value = Val(RsTemp.Rows(0).Item("staxpct"))
                                End If

                                ' Any error while setting the header packing unit is ignored; the
                                ' matching On Error GoTo 0 restores normal error raising for the
                                ' rest of the method.
                                On Error Resume Next
                                If IsDBNull(RsTemp.Rows(0).Item("pkngunit")) Then
                                Else
                                    pkngunit.Text = Trim(RsTemp.Rows(0).Item("pkngunit"))
                                End If
                                On Error GoTo 0
                            End If
                            'end of validation code for not found item
                        End If
                    End If

                    ' Each step reads back the cell written by the one before, so the order is
                    ' fixed. First amount = qty × rate, then the discount on amount, then tax on
                    ' amount less the stored, already rounded discount. Net follows, and last
                    ' itemconsprice adds othramnt. The discount is rounded to whole units, the
                    ' others to 2 places, and Math.Round sends halves to the even neighbour.
                    ' Example: qty 10 and rate 12.50 give amount 125.00, and a discount product of
                    ' 2.5 is stored as 2. The later column branches rerun only the steps after the
                    ' edited column, so a typed amount, discount, tax or net is kept as typed.
                    DataGridView1.CurrentRow.Cells("amount").Value = Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    ' end of rate inclusion concept
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

                    ' ShowStock runs after every ITEMCODE edit, whether or not the code was
                    ' accepted.
                    ShowStock()

                    'End of condition of grid columns
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_ITEMCODE" Then

                    'WARNING: Check for Help 
                    'Note: on Assignment of the helpshow value, master information 
                    'is displayed. Secondly the rowindex of the grid should not 
                    'be in edit mode

                    DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", CInt(Val(brancode.Text)), "")
                    'Force the present condition for blank values only
                    'Code this better
                    MIsEdit = True
                    If MIsEdit = True Then

                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                        'the above condition calls for a correction
                        'the doclocacode returns 0 when blank and is not handled in the grid
                        RsTemp = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "

                        If RsTemp.Rows.Count <= 0 Then
                            'in case the item is not defined
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            Else
                            End If
                        Else
                            If IsDBNull(RsTemp.Rows(0).Item("itemcode")) Then
                                'loose check: code this better
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                Else
                                    'Allow in case the last row is unindexed
                                    'record blank var?
                                End If
                                'end of code better
                            Else
                                ' Same field copy as the ITEMCODE branch, and the note on the rate
                                ' applies to both.
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(RsTemp.Rows(0).Item("ItemDesc")), "", RsTemp.Rows(0).Item("ItemDesc"))

                                If IsDBNull(RsTemp.Rows(0).Item("pkngunit")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(RsTemp.Rows(0).Item("pkngunit"))
                                End If
                                If IsDBNull(RsTemp.Rows(0).Item("itemexpiry")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("itemexpiry").Value = Trim(RsTemp.Rows(0).Item("itemexpiry"))
                                End If
                                'comment 1: the itemrate is not copied as the pur rate,
                                'so manually entered rates are not overwritten

                                If IsDBNull(RsTemp.Rows(0).Item("staxpct")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("staxpct").Value = Val(RsTemp.Rows(0).Item("staxpct"))
                                End If

                                On Error Resume Next
                                If IsDBNull(RsTemp.Rows(0).Item("pkngunit")) Then
                                Else
                                    pkngunit.Text = Trim(RsTemp.Rows(0).Item("pkngunit"))
                                End If
                                On Error GoTo 0
                            End If
                            'end of validation code for not found item
                        End If
                    End If

                    'could just be that, at the time of an addmode the edit
                    'flag is true, as its a dbl click and change
                    'col.Name event
                    'in which case an assignment ought to be made by
                    'respecting the row's edit (isedit) flag

                    'creating a pct based discamnt 
                    DataGridView1.CurrentRow.Cells("amount").Value = Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    ' Same chain as the ITEMCODE branch; change both together.
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'end
                    'End of code for creating a pctbased discamnt
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)

                    locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                    itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                    itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

                    ShowStock()

                    'End of condition of grid columns
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_ITEMBATCHNO" Then

                    'Logic: 1. Update the grid item's costrate, expirydate, mrprate including the batchid, 
                    'rack, issueqty(zero to be forced), type ("physical"), srlbatchno and expirydate.

                    'WARNING: Check for Help 
                    'Note: on Assignment of the helpshow value, master information 
                    'is displayed. Secondly the rowindex of the grid should not 
                    'be in edit mode

                    DataGridView1.CurrentRow.Cells("itembatchno").Value = HelpShow("itembatchno", Me.Name, DataGridView1.CurrentRow.Cells("itemcode").Value, "itembatchno", CInt(Val(brancode.Text)), "")
                    'Force the present condition for blank values only
                    'Code this better
                    MIsEdit = True
                    ' MIsEdit is set True just above, so this block always runs, and a blank batch
                    ' number skips the lookup.
                    If MIsEdit = True Then

                        'itembatchno validation
                        If Len(Trim(DataGridView1.CurrentRow.Cells("itembatchno").Value)) <> 0 Then

                            ' Only the item code and batch number filter this query, and unlike
                            ' the master queries the table name carries no sYearTag. The batch
                            ' number is quoted text, so it is escaped, while the item code goes
                            ' through Val like the others.
                            mQuery = "select * from ictraninw where (iscancel is null or iscancel<=0) and itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                            mQuery = mQuery & "and itembatchno='" & MySqlHelper.EscapeString(Trim(DataGridView1.CurrentRow.Cells("itembatchno").Value)) & "' "

                            batchvar = getdata(dsnCompType, dsnCompStr, mQuery)

                            ' An unknown batch number changes nothing in the row and shows no
                            ' message.
                            If batchvar.Rows.Count < 1 Then

                            Else
                                'update the grid item, all the logic will be based on the grid
                                '..database population of mrprate concept
                                If IsDBNull(batchvar.Rows(0).Item("mrprate")) Then
                                Else
                                    ' Only the first row returned is used. The query sets no
                                    ' order, so when several rows match, which one is used is not
                                    ' fixed here. Null fields keep the row's current values.
                                    DataGridView1.CurrentRow.Cells("mrprate").Value = Val(batchvar.Rows(0).Item("mrprate"))
                                End If

                                '..database population of expdate concept
                                If IsDBNull(batchvar.Rows(0).Item("expdate")) Then
                                Else
                                    pickdatebatch = Trim(batchvar.Rows(0).Item("expdate"))


                                    If Len(Trim(pickdatebatch)) > 0 Then
                                        ' The stored expiry is yyyymmdd, the form the date picker
                                        ' and the stock panel give the cell, and is kept as it is.
                                        DataGridView1.CurrentRow.Cells("expdate").Value = pickdatebatch
                                    End If


                                End If

                                '..database population of batchid concept
                                If IsDBNull(batchvar.Rows(0).Item("batchid")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("batchid").Value = Trim(batchvar.Rows(0).Item("batchid"))
                                End If

                                '..database population of sysbatchid concept
                                If IsDBNull(batchvar.Rows(0).Item("sysbatchid")) Then
                                Else
                                    DataGridView1.CurrentRow.Cells("sysbatchid").Value = Trim(batchvar.Rows(0).Item("sysbatchid"))
                                End If

                                If IsDBNull(batchvar.Rows(0).Item("costrate")) Then
                                Else

                                    ' The batch cost rate replaces whatever rate the row held,
                                    ' and the amount chain is rerun at the new rate.
                                    DataGridView1.CurrentRow.Cells("rate").Value = Val(batchvar.Rows(0).Item("costrate"))
                                    DataGridView1.CurrentRow.Cells("amount").Value = Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)

                                End If

                                'End of code: database population of costrate concept
                            End If

                        End If
                        'End of code for invalid batchnos, flushing them out

                    End If


                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_EXPDATE" Then
                    'for the purposes of a grid with the concept of a datagrid this is the actual picking sequence 
                    'the reason being, another row cell2 would offset the coordinates and thether the textbox 
                    'to be superimposed over the grid cell to be picked

                    'code to handle a blank in calendar

                    'pickdate better in off cycle mode
                    IsPickDate = False
                    ' sPickDate is set before the dialog opens. It gets today as yyyy-MM-dd when
                    ' the cell is null or blank; otherwise the cell's yyyymmdd text is split with
                    ' dashes.
                    If IsDBNull(DataGridView1.CurrentRow.Cells("expdate").Value) Then
                        sPickDate = Format(Now, "yyyy-MM-dd")
                    ElseIf Len(Trim(DataGridView1.CurrentRow.Cells("expdate").Value)) <= 0 Then
                        sPickDate = Format(Now, "yyyy-MM-dd")
                    Else
                        'the expdate 
                        sPickDate = DataGridView1.CurrentRow.Cells("expdate").Value


                        sPickDate = Mid(sPickDate, 1, 4) & "-" & Mid(sPickDate, 5, 2) & "-" & Mid(sPickDate, 7, 2)
                    End If


                    ' IsPickDate is cleared before the dialog and tested after it, and the cell
                    ' changes only when it is True on return. ShowDialog is modal, so the lines
                    ' below wait for the dialog to close.
                    Dim vPickDate As New ADPickDate
                    vPickDate.ShowDialog()
                    If IsPickDate = True Then

                        ' A blank sPickDate leaves the cell as it was.
                        If Len(Trim(sPickDate)) > 0 Then
                            If sPickDate.Contains("-") = True Or sPickDate.Contains("/") = True Then
                                sPickDate = Replace(sPickDate, "-", "")
                                sPickDate = Replace(sPickDate, "/", "")
                                ' With the separators removed, an 8-digit day-month-year string is
                                ' reordered to year-month-day, so the cell gets yyyymmdd with no
                                ' separators. Text holding neither "-" nor "/" is stored
                                ' unchanged.
                                sPickDate = Mid(sPickDate, 5, 4) & Mid(sPickDate, 3, 2) & Mid(sPickDate, 1, 2)
                                'this code is meant to detect and transform vb picked dates into vb recogonizable inputs
                            End If
                            DataGridView1.CurrentRow.Cells("expdate").Value = sPickDate
                        End If

                    End If
                    'pickdate better in off cycle mode

                    'end of code to handle a blank in a calendar

                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTY" Then

                    'Handling for the quantity and amounting

                    'Check for a negative qty
                    If Val(DataGridView1.CurrentRow.Cells("qty").Value) < 0 Then
                        ' A negative quantity sets mErrMessage, not txtMessage, and leaves the
                        ' method at once. The row keeps its old amounts and RefrTotal is not
                        ' called. Zero is allowed.
                        mErrMessage = "Negative Quantity is not allowed!"
                        .CurrentCell.Selected = True
                        Beep()
                        Exit Sub
                    End If
                    'End Of negative qty.. 
                    DataGridView1.CurrentRow.Cells("amount").Value = Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)
                    'End of the qty handler

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "RATE" Then

                    'Check for a negative rate
                    If Val(DataGridView1.CurrentRow.Cells("rate").Value) < 0 Then
                        ' Same rule for a negative rate: old amounts stay and totals are not
                        ' refreshed.
                        mErrMessage = "Negative Rate is not allowed!"
                        .CurrentCell.Selected = True
                        Beep()
                        Exit Sub
                    End If
                    'End Of negative rate.. 

                    'creating a pct based discamnt 
                    DataGridView1.CurrentRow.Cells("amount").Value = Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'end
                    'End of code for creating a pctbased discamnt

                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "AMOUNT" Then

                    'purely and simply the logic on the discamnt is this
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    'End

                    'purely and simply the logic on the staxamnt is this
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    'End pctwise stax calculation

                    'purely and simply the logic on the netamnt is thus:
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'End of the logic: netamnt

                    'off-cycle gross netamnt for later total.. in base: part specific: othramnt update
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)

                    'End of the logic

                    'End of the onchange of masterbased textbox

                    'End of the handler

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCPCT" Then

                    'purely and simply the logic on the discamnt is this
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                    'End

                    'purely and simply the logic on the staxamnt is this
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    'End pctwise stax calculation

                    'purely and simply the logic on the netamnt is thus:
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'End of the logic: netamnt

                    'off-cycle gross netamnt for later total.. in base: part specific: othramnt update
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)
                    'End of the logic

                    'End of the onchange of masterbased textbox

                    'End of the handler

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCAMNT" Then

                    'if the discamnt is edited by the user, first th staxamnt and next the netamnt needs to be calculated

                    'purely and simply the logic on the staxamnt is this
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    'End pctwise stax calculation

                    'purely and simply the logic on the netamnt is thus:
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'End of the logic: netamnt

                    'off-cycle gross netamnt for later total.. in base: part specific: othramnt update
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)
                    'End of the logic

                    'End of the onchange of masterbased textbox

                    'End of the handler

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "STAXPCT" Then

                    'if the staxpct is edited by the user, first th staxamnt and next the netamnt needs to be calculated

                    'purely and simply the logic on the staxamnt is this
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * calcDiv(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100), 2)
                    'End pctwise stax calculation

                    'purely and simply the logic on the netamnt is thus:
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'End of the logic: netamnt

                    'off-cycle gross netamnt for later total.. in base: part specific: othramnt update
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)
                    'End of the logic

                    'End of the onchange of masterbased textbox

                    'End of the handler

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "STAXAMNT" Then

                    'purely and simply the logic on the netamnt is thus:
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                    'End of the logic: netamnt

                    'off-cycle gross netamnt for later total.. in base: part specific: othramnt update
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)
                    'End of the logic

                    'End of the onchange of masterbased textbox

                    'End of the handler

                ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "NETAMNT" Then

                    'off-cycle gross netamnt for later total.. in base: part specific: othramnt update
                    DataGridView1.CurrentRow.Cells("itemconsprice").Value = Round(Val(DataGridView1.CurrentRow.Cells("netamnt").Value) + Val(DataGridView1.CurrentRow.Cells("othramnt").Value), 2)
                    'End of the logic

                    'End of the onchange of masterbased textbox

                    'End of the handler

                End If

            End With

            ' Runs after every branch that reaches the end, including the batch and date branches
            ' that change no amounts. Only the negative qty and rate exits skip it.
            RefrTotal()
        End If
    End Sub
    'End Of The Ultimate Data Grid Updater

End Class
