''' <summary>
''' The quote screens as a salesperson uses them: items entered by item code and barcode, a line
''' updated, long-press Edit and Delete, and Done exporting the quote.
''' </summary>
Public Class QuoteTests

    ''' <summary>
    ''' Enters one item on frmQuoteAddQty. The item is searched for first; the second step is tied
    ''' to a filled description and a hidden please-wait label. It then checks the button text and
    ''' accepts the quantity. strExpectedButton is Accept for an item with no line on the quote and
    ''' Update for one that already has a line.
    ''' </summary>
    Private Shared Sub EnterItem(ByVal strCode As String, ByVal strQty As String, Optional ByVal strExpectedButton As String = "Accept")
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f)
                                         f.txtItemCode.Text = strCode
                                         f.btnSearch.PerformClick()
                                     End Sub)
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f)
                                         Assert.Equal(strExpectedButton, f.btnAccept.Text)
                                         f.txtQty.Text = strQty
                                         f.btnAccept.PerformClick()
                                     End Sub, Function(f) f.lblItemDesc.Text <> "" AndAlso Not f.lblPleaseWait.Visible)
    End Sub

    Private Shared Function ReadExport(ByVal strDir As String) As String()
        ' Single makes the test fail unless the export folder holds exactly one file.
        Return File.ReadAllLines(Directory.GetFiles(strDir).Single())
    End Function

    <Fact>
    Public Sub Quote_ItemsByCodeAndBarcode_UpdateALine_DoneExports()
        UseNewDatabase()
        ' The quote form is worked on once its account list holds two entries.
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   f.txtWorkOrderNo.Text = "WO-1"
                                   f.btnInputAccount.PerformClick()
                               End Sub, Function(f) f.cboAccountName.Items.Count = 2)
        ' The search for acme leaves the matching account, and Select hands it back, so the quote
        ' form shows Acme Mining.
        Ui.OnForm(Of frmAccounts)(Sub(f)
                                      f.txtDesc.Text = "acme"
                                      Ui.Tap(f.btnSearch)
                                      f.btnSelect.PerformClick()
                                  End Sub)
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   Assert.Equal("Acme Mining", f.cboAccountName.Text)
                                   f.btnEnterItem.PerformClick()
                               End Sub)
        EnterItem("ITEM1", "2")
        ' After the first item the line count reads 1, and the next item is entered.
        Ui.OnForm(Of frmQuote)(Sub(f) f.btnEnterItem.PerformClick(), Function(f) f.lblTotalRecord.Text = "1")
        ' An item that has a line, then one that has none: Accept adds the second one's line.
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f)
                                         f.txtItemCode.Text = "ITEM1"
                                         f.btnSearch.PerformClick()
                                         Assert.Equal("Update", f.btnAccept.Text)
                                     End Sub)
        ' 9300002 is the barcode of ITEM2, so this adds a second line with quantity 3.
        EnterItem("9300002", "3")
        Ui.OnForm(Of frmQuote)(Sub(f) f.btnEnterItem.PerformClick(), Function(f) f.lblTotalRecord.Text = "2")
        ' ITEM1 already has a line, so Accept reads Update and that line's quantity becomes 5.
        EnterItem("ITEM1", "5", "Update")
        ' Done with no folder to export to says so and keeps the quote open.
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   Directory.Delete(g_strExportQuoteDir)
                                   f.btnDone.PerformClick()
                               End Sub, Function(f) CStr(f.gridView(0, 4)) = "5")
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   Directory.CreateDirectory(g_strExportQuoteDir)
                                   f.btnDone.PerformClick()
                               End Sub, Function(f) Ui.Messages.Count = 2)
        Ui.ShowDialog(Function() New frmQuote)

        Assert.Equal("Are you sure?", Ui.Messages(0))
        Assert.StartsWith("Could not find a part of the path", Ui.Messages(1))
        ' A third message comes from the second Done.
        Assert.Equal(3, Ui.Messages.Count)
        Dim arrHeader As String() = ReadExport(g_strExportQuoteDir)
        Assert.StartsWith("""RecordID"",""BranchID"",""AccountID""", arrHeader(0))
        ' RecordID comes first in the header, so the 3 and 11 are the BranchID and AccountID
        ' values.
        Assert.Contains(",""3"",""11"",", arrHeader(1))
        Assert.Contains("""WO-1""", arrHeader(1))
        Dim arrLines As String() = ReadExport(g_strExportQuoteDetailsDir)
        ' The file holds one title row and one row per line: 1 + 2 = 3.
        Assert.Equal(3, arrLines.Length)
        ' 5 × 11 = 55 for ITEM1 and 3 × 13.75 = 41.25 for ITEM2.
        Assert.Contains("""ITEM1"",""Rivet gun"",""5"",""55""", arrLines(1))
        Assert.Contains("""ITEM2"",""Blind rivet box"",""3"",""41.25""", arrLines(2))
    End Sub

    <Fact>
    Public Sub Quote_LongPressOnALine_EditsAndDeletesIt()
        UseNewDatabase()
        Dim guidQuote As Guid
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   ' Index 1 is the second of the two entries in the account list.
                                   f.cboAccountName.SelectedIndex = 1
                                   f.btnEnterItem.PerformClick()
                               End Sub, Function(f) f.cboAccountName.Items.Count = 2)
        EnterItem("ITEM1", "2")
        Ui.OnForm(Of frmQuote)(Sub(f) f.btnEnterItem.PerformClick(), Function(f) f.lblTotalRecord.Text = "1")
        EnterItem("ITEM2", "4")
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   Ui.Tap(f.gridView)
                                   ' Pressing row 1, the ITEM2 line, starts the long-press timer,
                                   ' and its menu holds the two items used below.
                                   Ui.PressOnCell(f.gridView, 1, 2)
                                   Assert.True(f.tmrLongPress.Enabled)
                                   Assert.Equal(2, f.ContextMenu1.MenuItems.Count)
                                   Ui.Release(f.gridView)
                                   f.menuEdit.PerformClick()
                               End Sub, Function(f) f.lblTotalRecord.Text = "2")
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f)
                                         ' The edit form opens with that line's quantity, 4, and
                                         ' Accept already reads Update.
                                         Assert.Equal("4", f.txtQty.Text)
                                         f.txtQty.Text = "6"
                                         f.btnAccept.PerformClick()
                                     End Sub, Function(f) f.btnAccept.Text = "Update")
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   ' Row 0 is the ITEM1 line. Deleting it asks for confirmation,
                                   ' which is the only message the test expects.
                                   Ui.PressOnCell(f.gridView, 0, 2)
                                   Ui.Release(f.gridView)
                                   f.menuDelete.PerformClick()
                               End Sub, Function(f) CStr(f.gridView(1, 4)) = "6")
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   Assert.Equal("ITEM2", f.gridView(0, 2))
                                   ' Column 1 holds the quote's RecordID, which is used after the
                                   ' form closes to read the lines from the database.
                                   guidQuote = f.gridView(0, 1)
                                   f.btnBack.PerformClick()
                               End Sub, Function(f) f.lblTotalRecord.Text = "1")
        Ui.ShowDialog(Function() New frmQuote)

        Assert.Equal({"Item: Rivet gun" & vbCrLf & vbCrLf & "Are you sure you want to delete it?"}, Ui.Messages)
        Dim dtLines As DataTable = clsDBQuoteDetails.GetQuoteRecords(guidQuote)
        Assert.Equal(1, dtLines.Rows.Count)
        ' Only the ITEM2 line is left, with the edited quantity of 6.
        Assert.Equal(6, dtLines.Rows(0)("Quantity"))
    End Sub

    <Fact>
    Public Sub Quote_DoneWithoutLines_DeletesTheQuote()
        UseNewDatabase()
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   f.cboAccountName.SelectedIndex = 1
                                   f.btnEnterItem.PerformClick()
                               End Sub, Function(f) f.cboAccountName.Items.Count = 2)
        ' Cancel adds no line, so the following Done has an empty quote to handle.
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f) f.btnCancel.PerformClick())
        Ui.OnForm(Of frmQuote)(Sub(f) f.btnDone.PerformClick())
        Ui.ShowDialog(Function() New frmQuote)

        ' The empty quote is removed from tbQuotes and no export file is written.
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM tbQuotes"))
        Assert.Empty(Directory.GetFiles(g_strExportQuoteDir))
    End Sub

    <Fact>
    Public Sub QuoteAddQty_AcceptWithoutAFoundItemOrAQty_IsRefused()
        UseNewDatabase()
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f)
                                         f.txtItemCode.Text = "NOPE"
                                         f.btnSearch.PerformClick()
                                         f.btnAccept.PerformClick()
                                         Assert.Equal("No Record", f.lblItemDesc.Text)
                                         f.txtItemCode.Text = "ITEM1"
                                         f.btnSearch.PerformClick()
                                         f.txtQty.Text = ""
                                         f.btnAccept.PerformClick()
                                         f.btnCancel.PerformClick()
                                     End Sub)
        ' The form is opened on its own with Guid.Empty for the quote, so no line can be tied to a
        ' quote.
        Ui.ShowDialog(Function() New frmQuoteAddQty(Guid.Empty, ""))

        ' Exactly these two messages, in this order, and neither refused Accept writes a line to
        ' tbQuoteDetails.
        Assert.Equal({"Item Not Found!!!", "Please enter a valid Qty."}, Ui.Messages)
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM tbQuoteDetails"))
    End Sub

    <Fact>
    Public Sub RivetQuote_WorkOrderAssetServiceCodeItems_TotalEditDeleteAndDone()
        UseNewDatabase()
        ' These globals feed the rivet quote's header: 5690, 6I05000 and Shop appear in the
        ' exported header below.
        g_intRivetMiningID = 5690
        g_strSupplierCode = "6I05000"
        g_strDefaultLocation = "Shop"
        Ui.OnForm(Of frmQuoteRivet)(Sub(f)
                                        f.txtWorkOrderNo.Text = "WO-R1"
                                        f.btnNext.PerformClick()
                                    End Sub)
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f)
                                         f.txtAssetCode.Text = "A1"
                                         f.txtServiceCode.Text = "S1"
                                         f.btnStartAddingItem.PerformClick()
                                         f.btnEnterItem.PerformClick()
                                     End Sub, Function(f) f.lblTotalRecord.Text = "0")
        EnterItem("ITEM1", "2")
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f) f.btnEnterItem.PerformClick(), Function(f) f.lblTotalRecord.Text = "1")
        EnterItem("ITEM2", "4")
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f)
                                         ' 2 × 11 + 4 × 13.75 = 22 + 55 = 77.
                                         Assert.Equal("$77.00", f.lblInvoiceTotal.Text)
                                         Ui.Tap(f.gridView)
                                         ' Row 0, column 4 is on the ITEM1 line, whose quantity
                                         ' becomes 3, giving 33 + 55 = 88.
                                         Ui.PressOnCell(f.gridView, 0, 4)
                                         Assert.True(f.tmrLongPress.Enabled)
                                         Assert.Equal(2, f.ContextMenu1.MenuItems.Count)
                                         Ui.Release(f.gridView)
                                         f.menuEdit.PerformClick()
                                     End Sub, Function(f) f.lblTotalRecord.Text = "2")
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f)
                                         f.txtQty.Text = "3"
                                         f.btnAccept.PerformClick()
                                     End Sub, Function(f) f.btnAccept.Text = "Update")
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f)
                                         ' Row 1 is the ITEM2 line. Deleting it leaves 3 × 11 =
                                         ' 33.
                                         Ui.PressOnCell(f.gridView, 1, 4)
                                         Ui.Release(f.gridView)
                                         f.menuDelete.PerformClick()
                                     End Sub, Function(f) f.lblInvoiceTotal.Text = "$88.00")
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f)
                                         Assert.Equal("$33.00", f.lblInvoiceTotal.Text)
                                         ' Without the details folder, Done fails with the path
                                         ' message and the quote keeps its one line.
                                         Directory.Delete(g_strExportQuoteDetailsDir)
                                         f.btnDone.PerformClick()
                                     End Sub, Function(f) f.lblTotalRecord.Text = "1")
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f)
                                         Directory.CreateDirectory(g_strExportQuoteDetailsDir)
                                         f.btnDone.PerformClick()
                                     End Sub, Function(f) Ui.Messages.Count = 2)
        Ui.ShowDialog(Function() New frmQuoteRivet)

        Assert.StartsWith("Could not find a part of the path", Ui.Messages(1))
        Dim arrHeader As String() = ReadExport(g_strExportQuoteDir)
        ' ToUpper lets Shop match SHOP, whatever case the location is written in.
        Assert.Contains(",""3"",""5690"",""SHOP"",""7"",""WO-R1"",""6I05000"",", arrHeader(1).ToUpper())
        ' The header row ends with True, the rivet flag, followed by a space.
        Assert.EndsWith(",""True"" ", arrHeader(1))
        Dim arrLines As String() = ReadExport(g_strExportQuoteDetailsDir)
        Assert.Equal(2, arrLines.Length)
        ' One title row and the single remaining line: ITEM1, quantity 3, amount 3 × 11 = 33.
        Assert.Contains("""A1"",""S1"",""1"",""ITEM1"",""Rivet gun"",""3"",""33""", arrLines(1))
    End Sub

End Class
